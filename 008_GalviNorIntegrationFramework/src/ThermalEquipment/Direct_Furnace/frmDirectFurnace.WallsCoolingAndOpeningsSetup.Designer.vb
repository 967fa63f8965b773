Namespace ThermalEquipment.Direct_Furnace
Partial Class frmDirectFurnace
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmDirectFurnace))
        Me.txtProposedFluegasCO.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedFluegasCO.Name = "txtProposedFluegasCO"
        Me.txtProposedFluegasCO.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFluegasCO.TabIndex = 1
        Me.txtProposedFluegasCO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel283
        '
        Me.Panel283.Controls.Add(Me.cmdHelpFlueGasesCO2)
        Me.Panel283.Controls.Add(Me.UcCoolFluegasCO2)
        Me.Panel283.Controls.Add(Me.lblXFluegasCO2)
        Me.Panel283.Controls.Add(Me.txtBaseFluegasCO2)
        Me.Panel283.Controls.Add(Me.txtProposedFluegasCO2)
        Me.Panel283.Location = New System.Drawing.Point(2, 138)
        Me.Panel283.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel283.Name = "Panel283"
        Me.Panel283.Size = New System.Drawing.Size(751, 20)
        Me.Panel283.TabIndex = 4
        '
        'cmdHelpFlueGasesCO2
        '
        Me.cmdHelpFlueGasesCO2.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFlueGasesCO2.Image = CType(resources.GetObject("cmdHelpFlueGasesCO2.Image"), System.Drawing.Image)
        Me.cmdHelpFlueGasesCO2.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpFlueGasesCO2.Name = "cmdHelpFlueGasesCO2"
        Me.cmdHelpFlueGasesCO2.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFlueGasesCO2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFlueGasesCO2.TabIndex = 823
        Me.cmdHelpFlueGasesCO2.TabStop = False
        '
        'UcCoolFluegasCO2
        '
        Me.UcCoolFluegasCO2.ColorTheme = GalviNor.Util.Form.ColorThemeType.Orange
        Me.UcCoolFluegasCO2.ConserveDefaultValue = False
        Me.UcCoolFluegasCO2.DefaultValue = "%"
        Me.UcCoolFluegasCO2.IgnoreComboBox = False
        Me.UcCoolFluegasCO2.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolFluegasCO2.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFluegasCO2.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolFluegasCO2.Name = "UcCoolFluegasCO2"
        Me.UcCoolFluegasCO2.ReadOnly = False
        Me.UcCoolFluegasCO2.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolFluegasCO2.TabIndex = 2
        Me.UcCoolFluegasCO2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFluegasCO2
        '
        Me.lblXFluegasCO2.AutoSize = True
        Me.lblXFluegasCO2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFluegasCO2.Location = New System.Drawing.Point(23, 3)
        Me.lblXFluegasCO2.Name = "lblXFluegasCO2"
        Me.lblXFluegasCO2.Size = New System.Drawing.Size(28, 13)
        Me.lblXFluegasCO2.TabIndex = 57
        Me.lblXFluegasCO2.Text = "CO2"
        '
        'txtBaseFluegasCO2
        '
        Me.txtBaseFluegasCO2.Enabled = False
        Me.txtBaseFluegasCO2.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseFluegasCO2.Name = "txtBaseFluegasCO2"
        Me.txtBaseFluegasCO2.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFluegasCO2.TabIndex = 0
        Me.txtBaseFluegasCO2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFluegasCO2
        '
        Me.txtProposedFluegasCO2.Enabled = False
        Me.txtProposedFluegasCO2.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedFluegasCO2.Name = "txtProposedFluegasCO2"
        Me.txtProposedFluegasCO2.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFluegasCO2.TabIndex = 1
        Me.txtProposedFluegasCO2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanelWalls
        '
        Me.UcCollapsiblePanelWalls.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelWalls.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelWalls.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelWalls.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelWalls.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelWalls.CanCopyImage = True
        Me.UcCollapsiblePanelWalls.Controls.Add(Me.PanelHasWalls)
        Me.UcCollapsiblePanelWalls.Controls.Add(Me.UcEmissivityWall)
        Me.UcCollapsiblePanelWalls.Controls.Add(Me.Panel213)
        Me.UcCollapsiblePanelWalls.Controls.Add(Me.Panel201)
        Me.UcCollapsiblePanelWalls.Controls.Add(Me.Panel215)
        Me.UcCollapsiblePanelWalls.Curvature = 10
        Me.UcCollapsiblePanelWalls.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelWalls.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelWalls.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelWalls.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelWalls.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelWalls.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanelWalls.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanelWalls.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanelWalls.HeaderCol4 = ""
        Me.UcCollapsiblePanelWalls.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelWalls.HeaderHeight = 20
        Me.UcCollapsiblePanelWalls.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
        Me.UcCollapsiblePanelWalls.HeaderTitle = "Walls"
        Me.UcCollapsiblePanelWalls.IsCollapisble = True
        Me.UcCollapsiblePanelWalls.IsExpanded = True
        Me.UcCollapsiblePanelWalls.Location = New System.Drawing.Point(3, 307)
        Me.UcCollapsiblePanelWalls.MarginCol1 = 343
        Me.UcCollapsiblePanelWalls.MarginCol2 = 472
        Me.UcCollapsiblePanelWalls.MarginCol3 = 621
        Me.UcCollapsiblePanelWalls.MarginCol4 = 700
        Me.UcCollapsiblePanelWalls.MarginTitle = 24
        Me.UcCollapsiblePanelWalls.Name = "UcCollapsiblePanelWalls"
        Me.UcCollapsiblePanelWalls.ShowHelp = False
        Me.UcCollapsiblePanelWalls.ShowMaximize = False
        Me.UcCollapsiblePanelWalls.Size = New System.Drawing.Size(767, 164)
        Me.UcCollapsiblePanelWalls.TabIndex = 32
        '
        'PanelHasWalls
        '
        Me.PanelHasWalls.Controls.Add(Me.chkProposedHasWalls)
        Me.PanelHasWalls.Controls.Add(Me.chkBaseHasWalls)
        Me.PanelHasWalls.Controls.Add(Me.cmdHelpHasWalls)
        Me.PanelHasWalls.Controls.Add(Me.lblXHasWalls)
        Me.PanelHasWalls.Location = New System.Drawing.Point(2, 22)
        Me.PanelHasWalls.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelHasWalls.Name = "PanelHasWalls"
        Me.PanelHasWalls.Size = New System.Drawing.Size(751, 20)
        Me.PanelHasWalls.TabIndex = 787
        '
        'chkProposedHasWalls
        '
        Me.chkProposedHasWalls.AutoSize = True
        Me.chkProposedHasWalls.Location = New System.Drawing.Point(649, 2)
        Me.chkProposedHasWalls.Name = "chkProposedHasWalls"
        Me.chkProposedHasWalls.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedHasWalls.TabIndex = 1
        Me.chkProposedHasWalls.UseVisualStyleBackColor = True
        '
        'chkBaseHasWalls
        '
        Me.chkBaseHasWalls.AutoSize = True
        Me.chkBaseHasWalls.Location = New System.Drawing.Point(490, 3)
        Me.chkBaseHasWalls.Name = "chkBaseHasWalls"
        Me.chkBaseHasWalls.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseHasWalls.TabIndex = 0
        Me.chkBaseHasWalls.UseVisualStyleBackColor = True
        '
        'cmdHelpHasWalls
        '
        Me.cmdHelpHasWalls.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpHasWalls.Image = CType(resources.GetObject("cmdHelpHasWalls.Image"), System.Drawing.Image)
        Me.cmdHelpHasWalls.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpHasWalls.Name = "cmdHelpHasWalls"
        Me.cmdHelpHasWalls.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpHasWalls.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpHasWalls.TabIndex = 823
        Me.cmdHelpHasWalls.TabStop = False
        '
        'lblXHasWalls
        '
        Me.lblXHasWalls.AutoSize = True
        Me.lblXHasWalls.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHasWalls.Location = New System.Drawing.Point(4, 3)
        Me.lblXHasWalls.Name = "lblXHasWalls"
        Me.lblXHasWalls.Size = New System.Drawing.Size(32, 13)
        Me.lblXHasWalls.TabIndex = 57
        Me.lblXHasWalls.Text = "Walls"
        '
        'UcEmissivityWall
        '
        Me.UcEmissivityWall.BaseConvectionCoefficient = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcEmissivityWall.BaseEmissivity = New Decimal(New Integer() {94, 0, 0, 131072})
        Me.UcEmissivityWall.BaseEnabled = True
        Me.UcEmissivityWall.BaseMaterialEmissivity = enumEmissivity.Material1
        Me.UcEmissivityWall.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcEmissivityWall.IsLoading = False
        Me.UcEmissivityWall.Location = New System.Drawing.Point(2, 114)
        Me.UcEmissivityWall.Name = "UcEmissivityWall"
        Me.UcEmissivityWall.ProposedConvectionCoefficient = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcEmissivityWall.ProposedEmissivity = New Decimal(New Integer() {94, 0, 0, 131072})
        Me.UcEmissivityWall.ProposedEnabled = True
        Me.UcEmissivityWall.ProposedMaterialEmissivity = enumEmissivity.Material1
        Me.UcEmissivityWall.ShowConvectionCoefficient = True
        Me.UcEmissivityWall.Size = New System.Drawing.Size(750, 49)
        Me.UcEmissivityWall.TabIndex = 784
        '
        'Panel213
        '
        Me.Panel213.Controls.Add(Me.cmdHelpWallAverageTemperatureSurface)
        Me.Panel213.Controls.Add(Me.UcCoolWallsAverageTemperatureSurfaceUnit)
        Me.Panel213.Controls.Add(Me.lblXWallsAverageTemperatureSurface)
        Me.Panel213.Controls.Add(Me.txtBaseWallsAverageTemperatureSurface)
        Me.Panel213.Controls.Add(Me.txtProposedWallsAverageTemperatureSurface)
        Me.Panel213.Location = New System.Drawing.Point(2, 68)
        Me.Panel213.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel213.Name = "Panel213"
        Me.Panel213.Size = New System.Drawing.Size(751, 20)
        Me.Panel213.TabIndex = 1
        '
        'cmdHelpWallAverageTemperatureSurface
        '
        Me.cmdHelpWallAverageTemperatureSurface.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpWallAverageTemperatureSurface.Image = CType(resources.GetObject("cmdHelpWallAverageTemperatureSurface.Image"), System.Drawing.Image)
        Me.cmdHelpWallAverageTemperatureSurface.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpWallAverageTemperatureSurface.Name = "cmdHelpWallAverageTemperatureSurface"
        Me.cmdHelpWallAverageTemperatureSurface.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpWallAverageTemperatureSurface.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpWallAverageTemperatureSurface.TabIndex = 823
        Me.cmdHelpWallAverageTemperatureSurface.TabStop = False
        '
        'UcCoolWallsAverageTemperatureSurfaceUnit
        '
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Orange
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.ConserveDefaultValue = False
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.DefaultValue = "C"
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.IgnoreComboBox = False
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.Name = "UcCoolWallsAverageTemperatureSurfaceUnit"
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.ReadOnly = False
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.TabIndex = 2
        Me.UcCoolWallsAverageTemperatureSurfaceUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXWallsAverageTemperatureSurface
        '
        Me.lblXWallsAverageTemperatureSurface.AutoSize = True
        Me.lblXWallsAverageTemperatureSurface.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXWallsAverageTemperatureSurface.Location = New System.Drawing.Point(4, 3)
        Me.lblXWallsAverageTemperatureSurface.Name = "lblXWallsAverageTemperatureSurface"
        Me.lblXWallsAverageTemperatureSurface.Size = New System.Drawing.Size(163, 13)
        Me.lblXWallsAverageTemperatureSurface.TabIndex = 57
        Me.lblXWallsAverageTemperatureSurface.Text = "Average temperature of surface"
        '
        'txtBaseWallsAverageTemperatureSurface
        '
        Me.txtBaseWallsAverageTemperatureSurface.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseWallsAverageTemperatureSurface.Name = "txtBaseWallsAverageTemperatureSurface"
        Me.txtBaseWallsAverageTemperatureSurface.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseWallsAverageTemperatureSurface.TabIndex = 0
        Me.txtBaseWallsAverageTemperatureSurface.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedWallsAverageTemperatureSurface
        '
        Me.txtProposedWallsAverageTemperatureSurface.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedWallsAverageTemperatureSurface.Name = "txtProposedWallsAverageTemperatureSurface"
        Me.txtProposedWallsAverageTemperatureSurface.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedWallsAverageTemperatureSurface.TabIndex = 1
        Me.txtProposedWallsAverageTemperatureSurface.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel201
        '
        Me.Panel201.Controls.Add(Me.cmdHelpWallAmbientTemperature)
        Me.Panel201.Controls.Add(Me.UcCoolWallsAmbientTemperatureUnit)
        Me.Panel201.Controls.Add(Me.lblXWallsAmbientTemperature)
        Me.Panel201.Controls.Add(Me.txtBaseWallsAmbientTemperature)
        Me.Panel201.Controls.Add(Me.txtProposedWallsAmbientTemperature)
        Me.Panel201.Location = New System.Drawing.Point(2, 91)
        Me.Panel201.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel201.Name = "Panel201"
        Me.Panel201.Size = New System.Drawing.Size(751, 20)
        Me.Panel201.TabIndex = 2
        '
        'cmdHelpWallAmbientTemperature
        '
        Me.cmdHelpWallAmbientTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpWallAmbientTemperature.Image = CType(resources.GetObject("cmdHelpWallAmbientTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpWallAmbientTemperature.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpWallAmbientTemperature.Name = "cmdHelpWallAmbientTemperature"
        Me.cmdHelpWallAmbientTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpWallAmbientTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpWallAmbientTemperature.TabIndex = 823
        Me.cmdHelpWallAmbientTemperature.TabStop = False
        '
        'UcCoolWallsAmbientTemperatureUnit
        '
        Me.UcCoolWallsAmbientTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Orange
        Me.UcCoolWallsAmbientTemperatureUnit.ConserveDefaultValue = False
        Me.UcCoolWallsAmbientTemperatureUnit.DefaultValue = "C"
        Me.UcCoolWallsAmbientTemperatureUnit.IgnoreComboBox = False
        Me.UcCoolWallsAmbientTemperatureUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolWallsAmbientTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolWallsAmbientTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolWallsAmbientTemperatureUnit.Name = "UcCoolWallsAmbientTemperatureUnit"
        Me.UcCoolWallsAmbientTemperatureUnit.ReadOnly = False
        Me.UcCoolWallsAmbientTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolWallsAmbientTemperatureUnit.TabIndex = 2
        Me.UcCoolWallsAmbientTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXWallsAmbientTemperature
        '
        Me.lblXWallsAmbientTemperature.AutoSize = True
        Me.lblXWallsAmbientTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXWallsAmbientTemperature.Location = New System.Drawing.Point(4, 4)
        Me.lblXWallsAmbientTemperature.Name = "lblXWallsAmbientTemperature"
        Me.lblXWallsAmbientTemperature.Size = New System.Drawing.Size(109, 13)
        Me.lblXWallsAmbientTemperature.TabIndex = 57
        Me.lblXWallsAmbientTemperature.Text = "Ambient temperature"
        '
        'txtBaseWallsAmbientTemperature
        '
        Me.txtBaseWallsAmbientTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseWallsAmbientTemperature.Name = "txtBaseWallsAmbientTemperature"
        Me.txtBaseWallsAmbientTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseWallsAmbientTemperature.TabIndex = 0
        Me.txtBaseWallsAmbientTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedWallsAmbientTemperature
        '
        Me.txtProposedWallsAmbientTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedWallsAmbientTemperature.Name = "txtProposedWallsAmbientTemperature"
        Me.txtProposedWallsAmbientTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedWallsAmbientTemperature.TabIndex = 1
        Me.txtProposedWallsAmbientTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel215
        '
        Me.Panel215.Controls.Add(Me.cmdHelpWallTotalAverageSurface)
        Me.Panel215.Controls.Add(Me.UcCoolWallsTotalAverageSurfaceUnit)
        Me.Panel215.Controls.Add(Me.lblXWallsCoveringSurface)
        Me.Panel215.Controls.Add(Me.txtBaseWallsCoveringSurface)
        Me.Panel215.Controls.Add(Me.txtProposedWallsCoveringSurface)
        Me.Panel215.Location = New System.Drawing.Point(2, 45)
        Me.Panel215.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel215.Name = "Panel215"
        Me.Panel215.Size = New System.Drawing.Size(751, 20)
        Me.Panel215.TabIndex = 0
        '
        'cmdHelpWallTotalAverageSurface
        '
        Me.cmdHelpWallTotalAverageSurface.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpWallTotalAverageSurface.Image = CType(resources.GetObject("cmdHelpWallTotalAverageSurface.Image"), System.Drawing.Image)
        Me.cmdHelpWallTotalAverageSurface.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpWallTotalAverageSurface.Name = "cmdHelpWallTotalAverageSurface"
        Me.cmdHelpWallTotalAverageSurface.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpWallTotalAverageSurface.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpWallTotalAverageSurface.TabIndex = 823
        Me.cmdHelpWallTotalAverageSurface.TabStop = False
        '
        'UcCoolWallsTotalAverageSurfaceUnit
        '
        Me.UcCoolWallsTotalAverageSurfaceUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Orange
        Me.UcCoolWallsTotalAverageSurfaceUnit.ConserveDefaultValue = False
        Me.UcCoolWallsTotalAverageSurfaceUnit.DefaultValue = "m²"
        Me.UcCoolWallsTotalAverageSurfaceUnit.IgnoreComboBox = False
        Me.UcCoolWallsTotalAverageSurfaceUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolWallsTotalAverageSurfaceUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolWallsTotalAverageSurfaceUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolWallsTotalAverageSurfaceUnit.Name = "UcCoolWallsTotalAverageSurfaceUnit"
        Me.UcCoolWallsTotalAverageSurfaceUnit.ReadOnly = False
        Me.UcCoolWallsTotalAverageSurfaceUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolWallsTotalAverageSurfaceUnit.TabIndex = 2
        Me.UcCoolWallsTotalAverageSurfaceUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXWallsCoveringSurface
        '
        Me.lblXWallsCoveringSurface.AutoSize = True
        Me.lblXWallsCoveringSurface.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXWallsCoveringSurface.Location = New System.Drawing.Point(4, 3)
        Me.lblXWallsCoveringSurface.Name = "lblXWallsCoveringSurface"
        Me.lblXWallsCoveringSurface.Size = New System.Drawing.Size(113, 13)
        Me.lblXWallsCoveringSurface.TabIndex = 57
        Me.lblXWallsCoveringSurface.Text = "Total average surface"
        '
        'txtBaseWallsCoveringSurface
        '
        Me.txtBaseWallsCoveringSurface.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseWallsCoveringSurface.Name = "txtBaseWallsCoveringSurface"
        Me.txtBaseWallsCoveringSurface.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseWallsCoveringSurface.TabIndex = 0
        Me.txtBaseWallsCoveringSurface.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedWallsCoveringSurface
        '
        Me.txtProposedWallsCoveringSurface.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedWallsCoveringSurface.Name = "txtProposedWallsCoveringSurface"
        Me.txtProposedWallsCoveringSurface.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedWallsCoveringSurface.TabIndex = 1
        Me.txtProposedWallsCoveringSurface.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanelCoolingCircuit
        '
        Me.UcCollapsiblePanelCoolingCircuit.AutoSize = True
        Me.UcCollapsiblePanelCoolingCircuit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanelCoolingCircuit.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCoolingCircuit.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCoolingCircuit.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelCoolingCircuit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelCoolingCircuit.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelCoolingCircuit.CanCopyImage = True
        Me.UcCollapsiblePanelCoolingCircuit.Controls.Add(Me.Panel162)
        Me.UcCollapsiblePanelCoolingCircuit.Controls.Add(Me.PanelNbCoolingCircuit)
        Me.UcCollapsiblePanelCoolingCircuit.Curvature = 10
        Me.UcCollapsiblePanelCoolingCircuit.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelCoolingCircuit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelCoolingCircuit.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelCoolingCircuit.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelCoolingCircuit.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCoolingCircuit.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanelCoolingCircuit.HeaderCol2 = "Base"
        Me.UcCollapsiblePanelCoolingCircuit.HeaderCol3 = "Proposed"
        Me.UcCollapsiblePanelCoolingCircuit.HeaderCol4 = ""
        Me.UcCollapsiblePanelCoolingCircuit.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelCoolingCircuit.HeaderHeight = 20
        Me.UcCollapsiblePanelCoolingCircuit.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
        Me.UcCollapsiblePanelCoolingCircuit.HeaderTitle = "Cooling circuits"
        Me.UcCollapsiblePanelCoolingCircuit.IsCollapisble = True
        Me.UcCollapsiblePanelCoolingCircuit.IsExpanded = True
        Me.UcCollapsiblePanelCoolingCircuit.Location = New System.Drawing.Point(3, 477)
        Me.UcCollapsiblePanelCoolingCircuit.MarginCol1 = 343
        Me.UcCollapsiblePanelCoolingCircuit.MarginCol2 = 482
        Me.UcCollapsiblePanelCoolingCircuit.MarginCol3 = 630
        Me.UcCollapsiblePanelCoolingCircuit.MarginCol4 = 700
        Me.UcCollapsiblePanelCoolingCircuit.MarginTitle = 24
        Me.UcCollapsiblePanelCoolingCircuit.Name = "UcCollapsiblePanelCoolingCircuit"
        Me.UcCollapsiblePanelCoolingCircuit.ShowHelp = False
        Me.UcCollapsiblePanelCoolingCircuit.ShowMaximize = False
        Me.UcCollapsiblePanelCoolingCircuit.Size = New System.Drawing.Size(767, 1030)
        Me.UcCollapsiblePanelCoolingCircuit.TabIndex = 33
        '
        'Panel162
        '
        Me.Panel162.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel162.AutoSize = True
        Me.Panel162.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel162.Controls.Add(Me.FlowLayoutPanelCoolingCircuit)
        Me.Panel162.Location = New System.Drawing.Point(1, 45)
        Me.Panel162.Name = "Panel162"
        Me.Panel162.Size = New System.Drawing.Size(754, 984)
        Me.Panel162.TabIndex = 0
        '
        'FlowLayoutPanelCoolingCircuit
        '
        Me.FlowLayoutPanelCoolingCircuit.AutoSize = True
        Me.FlowLayoutPanelCoolingCircuit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit1)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit2)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit3)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit4)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit5)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit6)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit7)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit8)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit9)
        Me.FlowLayoutPanelCoolingCircuit.Controls.Add(Me.UcCoolingCircuit10)
        Me.FlowLayoutPanelCoolingCircuit.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanelCoolingCircuit.Location = New System.Drawing.Point(1, 1)
        Me.FlowLayoutPanelCoolingCircuit.Name = "FlowLayoutPanelCoolingCircuit"
        Me.FlowLayoutPanelCoolingCircuit.Size = New System.Drawing.Size(750, 980)
        Me.FlowLayoutPanelCoolingCircuit.TabIndex = 0
        '
        'UcCoolingCircuit1
        '
        Me.UcCoolingCircuit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit1.Base = Nothing
        Me.UcCoolingCircuit1.Controller = Nothing
        Me.UcCoolingCircuit1.EnableBase = True
        Me.UcCoolingCircuit1.EnableProposed = True
        Me.UcCoolingCircuit1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit1.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit1.Index = 0
        Me.UcCoolingCircuit1.Location = New System.Drawing.Point(3, 3)
        Me.UcCoolingCircuit1.Name = "UcCoolingCircuit1"
        Me.UcCoolingCircuit1.Proposed = Nothing
        Me.UcCoolingCircuit1.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit1.TabIndex = 9
        '
        'UcCoolingCircuit2
        '
        Me.UcCoolingCircuit2.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit2.Base = Nothing
        Me.UcCoolingCircuit2.Controller = Nothing
        Me.UcCoolingCircuit2.EnableBase = True
        Me.UcCoolingCircuit2.EnableProposed = True
        Me.UcCoolingCircuit2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit2.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit2.Index = 1
        Me.UcCoolingCircuit2.Location = New System.Drawing.Point(3, 101)
        Me.UcCoolingCircuit2.Name = "UcCoolingCircuit2"
        Me.UcCoolingCircuit2.Proposed = Nothing
        Me.UcCoolingCircuit2.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit2.TabIndex = 10
        '
        'UcCoolingCircuit3
        '
        Me.UcCoolingCircuit3.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit3.Base = Nothing
        Me.UcCoolingCircuit3.Controller = Nothing
        Me.UcCoolingCircuit3.EnableBase = True
        Me.UcCoolingCircuit3.EnableProposed = True
        Me.UcCoolingCircuit3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit3.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit3.Index = 2
        Me.UcCoolingCircuit3.Location = New System.Drawing.Point(3, 199)
        Me.UcCoolingCircuit3.Name = "UcCoolingCircuit3"
        Me.UcCoolingCircuit3.Proposed = Nothing
        Me.UcCoolingCircuit3.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit3.TabIndex = 11
        '
        'UcCoolingCircuit4
        '
        Me.UcCoolingCircuit4.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit4.Base = Nothing
        Me.UcCoolingCircuit4.Controller = Nothing
        Me.UcCoolingCircuit4.EnableBase = True
        Me.UcCoolingCircuit4.EnableProposed = True
        Me.UcCoolingCircuit4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit4.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit4.Index = 3
        Me.UcCoolingCircuit4.Location = New System.Drawing.Point(3, 297)
        Me.UcCoolingCircuit4.Name = "UcCoolingCircuit4"
        Me.UcCoolingCircuit4.Proposed = Nothing
        Me.UcCoolingCircuit4.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit4.TabIndex = 12
        '
        'UcCoolingCircuit5
        '
        Me.UcCoolingCircuit5.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit5.Base = Nothing
        Me.UcCoolingCircuit5.Controller = Nothing
        Me.UcCoolingCircuit5.EnableBase = True
        Me.UcCoolingCircuit5.EnableProposed = True
        Me.UcCoolingCircuit5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit5.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit5.Index = 4
        Me.UcCoolingCircuit5.Location = New System.Drawing.Point(3, 395)
        Me.UcCoolingCircuit5.Name = "UcCoolingCircuit5"
        Me.UcCoolingCircuit5.Proposed = Nothing
        Me.UcCoolingCircuit5.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit5.TabIndex = 13
        '
        'UcCoolingCircuit6
        '
        Me.UcCoolingCircuit6.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit6.Base = Nothing
        Me.UcCoolingCircuit6.Controller = Nothing
        Me.UcCoolingCircuit6.EnableBase = True
        Me.UcCoolingCircuit6.EnableProposed = True
        Me.UcCoolingCircuit6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit6.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit6.Index = 5
        Me.UcCoolingCircuit6.Location = New System.Drawing.Point(3, 493)
        Me.UcCoolingCircuit6.Name = "UcCoolingCircuit6"
        Me.UcCoolingCircuit6.Proposed = Nothing
        Me.UcCoolingCircuit6.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit6.TabIndex = 14
        '
        'UcCoolingCircuit7
        '
        Me.UcCoolingCircuit7.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit7.Base = Nothing
        Me.UcCoolingCircuit7.Controller = Nothing
        Me.UcCoolingCircuit7.EnableBase = True
        Me.UcCoolingCircuit7.EnableProposed = True
        Me.UcCoolingCircuit7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit7.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit7.Index = 6
        Me.UcCoolingCircuit7.Location = New System.Drawing.Point(3, 591)
        Me.UcCoolingCircuit7.Name = "UcCoolingCircuit7"
        Me.UcCoolingCircuit7.Proposed = Nothing
        Me.UcCoolingCircuit7.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit7.TabIndex = 15
        '
        'UcCoolingCircuit8
        '
        Me.UcCoolingCircuit8.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit8.Base = Nothing
        Me.UcCoolingCircuit8.Controller = Nothing
        Me.UcCoolingCircuit8.EnableBase = True
        Me.UcCoolingCircuit8.EnableProposed = True
        Me.UcCoolingCircuit8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit8.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit8.Index = 7
        Me.UcCoolingCircuit8.Location = New System.Drawing.Point(3, 689)
        Me.UcCoolingCircuit8.Name = "UcCoolingCircuit8"
        Me.UcCoolingCircuit8.Proposed = Nothing
        Me.UcCoolingCircuit8.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit8.TabIndex = 16
        '
        'UcCoolingCircuit9
        '
        Me.UcCoolingCircuit9.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit9.Base = Nothing
        Me.UcCoolingCircuit9.Controller = Nothing
        Me.UcCoolingCircuit9.EnableBase = True
        Me.UcCoolingCircuit9.EnableProposed = True
        Me.UcCoolingCircuit9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit9.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit9.Index = 8
        Me.UcCoolingCircuit9.Location = New System.Drawing.Point(3, 787)
        Me.UcCoolingCircuit9.Name = "UcCoolingCircuit9"
        Me.UcCoolingCircuit9.Proposed = Nothing
        Me.UcCoolingCircuit9.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit9.TabIndex = 17
        '
        'UcCoolingCircuit10
        '
        Me.UcCoolingCircuit10.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.UcCoolingCircuit10.Base = Nothing
        Me.UcCoolingCircuit10.Controller = Nothing
        Me.UcCoolingCircuit10.EnableBase = True
        Me.UcCoolingCircuit10.EnableProposed = True
        Me.UcCoolingCircuit10.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCoolingCircuit10.ForeColor = System.Drawing.Color.Black
        Me.UcCoolingCircuit10.Index = 9
        Me.UcCoolingCircuit10.Location = New System.Drawing.Point(3, 885)
        Me.UcCoolingCircuit10.Name = "UcCoolingCircuit10"
        Me.UcCoolingCircuit10.Proposed = Nothing
        Me.UcCoolingCircuit10.Size = New System.Drawing.Size(744, 92)
        Me.UcCoolingCircuit10.TabIndex = 18
        '
        'PanelNbCoolingCircuit
        '
        Me.PanelNbCoolingCircuit.Controls.Add(Me.txtProposedNbCoolingCircuit)
        Me.PanelNbCoolingCircuit.Controls.Add(Me.txtBaseNbCoolingCircuit)
        Me.PanelNbCoolingCircuit.Controls.Add(Me.cmdHelpNbCoolingCircuits)
        Me.PanelNbCoolingCircuit.Controls.Add(Me.lblXNbCoolingCircuits)
        Me.PanelNbCoolingCircuit.Location = New System.Drawing.Point(0, 23)
        Me.PanelNbCoolingCircuit.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelNbCoolingCircuit.Name = "PanelNbCoolingCircuit"
        Me.PanelNbCoolingCircuit.Size = New System.Drawing.Size(752, 21)
        Me.PanelNbCoolingCircuit.TabIndex = 784
        '
        'txtProposedNbCoolingCircuit
        '
        Me.txtProposedNbCoolingCircuit.Location = New System.Drawing.Point(597, 0)
        Me.txtProposedNbCoolingCircuit.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtProposedNbCoolingCircuit.Name = "txtProposedNbCoolingCircuit"
        Me.txtProposedNbCoolingCircuit.Size = New System.Drawing.Size(135, 20)
        Me.txtProposedNbCoolingCircuit.TabIndex = 826
        Me.txtProposedNbCoolingCircuit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBaseNbCoolingCircuit
        '
        Me.txtBaseNbCoolingCircuit.Location = New System.Drawing.Point(439, 0)
        Me.txtBaseNbCoolingCircuit.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtBaseNbCoolingCircuit.Name = "txtBaseNbCoolingCircuit"
        Me.txtBaseNbCoolingCircuit.Size = New System.Drawing.Size(135, 20)
        Me.txtBaseNbCoolingCircuit.TabIndex = 825
        Me.txtBaseNbCoolingCircuit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpNbCoolingCircuits
        '
        Me.cmdHelpNbCoolingCircuits.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpNbCoolingCircuits.Image = CType(resources.GetObject("cmdHelpNbCoolingCircuits.Image"), System.Drawing.Image)
        Me.cmdHelpNbCoolingCircuits.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpNbCoolingCircuits.Name = "cmdHelpNbCoolingCircuits"
        Me.cmdHelpNbCoolingCircuits.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpNbCoolingCircuits.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpNbCoolingCircuits.TabIndex = 822
        Me.cmdHelpNbCoolingCircuits.TabStop = False
        '
        'lblXNbCoolingCircuits
        '
        Me.lblXNbCoolingCircuits.AutoSize = True
        Me.lblXNbCoolingCircuits.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXNbCoolingCircuits.Location = New System.Drawing.Point(9, 3)
        Me.lblXNbCoolingCircuits.Name = "lblXNbCoolingCircuits"
        Me.lblXNbCoolingCircuits.Size = New System.Drawing.Size(129, 13)
        Me.lblXNbCoolingCircuits.TabIndex = 55
        Me.lblXNbCoolingCircuits.Text = "Number of cooling circuits"
        '
        'UcCollapsiblePanelOpenings
        '
        Me.UcCollapsiblePanelOpenings.AutoSize = True
        Me.UcCollapsiblePanelOpenings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanelOpenings.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelOpenings.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelOpenings.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelOpenings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelOpenings.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelOpenings.CanCopyImage = True
        Me.UcCollapsiblePanelOpenings.Controls.Add(Me.FlowLayoutPanelOpenings)
        Me.UcCollapsiblePanelOpenings.Curvature = 10
        Me.UcCollapsiblePanelOpenings.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelOpenings.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelOpenings.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelOpenings.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelOpenings.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelOpenings.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanelOpenings.HeaderCol2 = "Base"
        Me.UcCollapsiblePanelOpenings.HeaderCol3 = "Proposed"
        Me.UcCollapsiblePanelOpenings.HeaderCol4 = ""
        Me.UcCollapsiblePanelOpenings.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelOpenings.HeaderHeight = 20
        Me.UcCollapsiblePanelOpenings.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
        Me.UcCollapsiblePanelOpenings.HeaderTitle = "Openings"
        Me.UcCollapsiblePanelOpenings.IsCollapisble = True
        Me.UcCollapsiblePanelOpenings.IsExpanded = True
        Me.UcCollapsiblePanelOpenings.Location = New System.Drawing.Point(3, 1513)
        Me.UcCollapsiblePanelOpenings.MarginCol1 = 343
        Me.UcCollapsiblePanelOpenings.MarginCol2 = 482
        Me.UcCollapsiblePanelOpenings.MarginCol3 = 630
        Me.UcCollapsiblePanelOpenings.MarginCol4 = 700
        Me.UcCollapsiblePanelOpenings.MarginTitle = 24
        Me.UcCollapsiblePanelOpenings.Name = "UcCollapsiblePanelOpenings"
        Me.UcCollapsiblePanelOpenings.ShowHelp = False
        Me.UcCollapsiblePanelOpenings.ShowMaximize = False
        Me.UcCollapsiblePanelOpenings.Size = New System.Drawing.Size(767, 1466)
        Me.UcCollapsiblePanelOpenings.TabIndex = 34
        '
        'FlowLayoutPanelOpenings
        '
        Me.FlowLayoutPanelOpenings.AutoSize = True
        Me.FlowLayoutPanelOpenings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.Panel278)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening1)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening2)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening3)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening4)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening5)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening6)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening7)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening8)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening9)
        Me.FlowLayoutPanelOpenings.Controls.Add(Me.UcOpening10)
        Me.FlowLayoutPanelOpenings.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanelOpenings.Location = New System.Drawing.Point(3, 23)
        Me.FlowLayoutPanelOpenings.Name = "FlowLayoutPanelOpenings"
        Me.FlowLayoutPanelOpenings.Size = New System.Drawing.Size(761, 1440)
        Me.FlowLayoutPanelOpenings.TabIndex = 787
        '
        'Panel278
        '
        Me.Panel278.Controls.Add(Me.txtProposedNbOpening)
        Me.Panel278.Controls.Add(Me.txtBaseNbOpening)
        Me.Panel278.Controls.Add(Me.cmdHelpNbOpenings)
        Me.Panel278.Controls.Add(Me.lblXNbOpening)
        Me.Panel278.Location = New System.Drawing.Point(0, 0)
        Me.Panel278.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel278.Name = "Panel278"
        Me.Panel278.Size = New System.Drawing.Size(761, 21)
        Me.Panel278.TabIndex = 788
        '
        'txtProposedNbOpening
        '
        Me.txtProposedNbOpening.Location = New System.Drawing.Point(597, 0)
        Me.txtProposedNbOpening.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtProposedNbOpening.Name = "txtProposedNbOpening"
        Me.txtProposedNbOpening.Size = New System.Drawing.Size(135, 20)
        Me.txtProposedNbOpening.TabIndex = 828
        Me.txtProposedNbOpening.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBaseNbOpening
        '
        Me.txtBaseNbOpening.Location = New System.Drawing.Point(439, 0)
        Me.txtBaseNbOpening.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtBaseNbOpening.Name = "txtBaseNbOpening"
        Me.txtBaseNbOpening.Size = New System.Drawing.Size(135, 20)
        Me.txtBaseNbOpening.TabIndex = 827
        Me.txtBaseNbOpening.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpNbOpenings
        '
        Me.cmdHelpNbOpenings.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpNbOpenings.Image = CType(resources.GetObject("cmdHelpNbOpenings.Image"), System.Drawing.Image)
        Me.cmdHelpNbOpenings.Location = New System.Drawing.Point(737, 3)
        Me.cmdHelpNbOpenings.Name = "cmdHelpNbOpenings"
        Me.cmdHelpNbOpenings.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpNbOpenings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpNbOpenings.TabIndex = 822
        Me.cmdHelpNbOpenings.TabStop = False
        '
        'lblXNbOpening
        '
        Me.lblXNbOpening.AutoSize = True
        Me.lblXNbOpening.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXNbOpening.Location = New System.Drawing.Point(8, 2)
        Me.lblXNbOpening.Name = "lblXNbOpening"
        Me.lblXNbOpening.Size = New System.Drawing.Size(103, 13)
        Me.lblXNbOpening.TabIndex = 55
        Me.lblXNbOpening.Text = "Number of openings"
        '
        'UcOpening1
        '
        Me.UcOpening1.Base = Nothing
        Me.UcOpening1.Controller = Nothing
        Me.UcOpening1.EnableBase = True
        Me.UcOpening1.EnableProposed = True
        Me.UcOpening1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening1.Location = New System.Drawing.Point(3, 24)
        Me.UcOpening1.Name = "UcOpening1"
        Me.UcOpening1.Proposed = Nothing
        Me.UcOpening1.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening1.TabIndex = 787
        '
        'UcOpening2
        '
        Me.UcOpening2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening2.Base = Nothing
        Me.UcOpening2.Controller = Nothing
        Me.UcOpening2.EnableBase = True
        Me.UcOpening2.EnableProposed = True
        Me.UcOpening2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening2.Location = New System.Drawing.Point(3, 166)
        Me.UcOpening2.Name = "UcOpening2"
        Me.UcOpening2.Proposed = Nothing
        Me.UcOpening2.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening2.TabIndex = 789
        '
        'UcOpening3
        '
        Me.UcOpening3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening3.Base = Nothing
        Me.UcOpening3.Controller = Nothing
        Me.UcOpening3.EnableBase = True
        Me.UcOpening3.EnableProposed = True
        Me.UcOpening3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening3.Location = New System.Drawing.Point(3, 308)
        Me.UcOpening3.Name = "UcOpening3"
        Me.UcOpening3.Proposed = Nothing
        Me.UcOpening3.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening3.TabIndex = 790
        '
        'UcOpening4
        '
        Me.UcOpening4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening4.Base = Nothing
        Me.UcOpening4.Controller = Nothing
        Me.UcOpening4.EnableBase = True
        Me.UcOpening4.EnableProposed = True
        Me.UcOpening4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening4.Location = New System.Drawing.Point(3, 450)
        Me.UcOpening4.Name = "UcOpening4"
        Me.UcOpening4.Proposed = Nothing
        Me.UcOpening4.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening4.TabIndex = 791
        '
        'UcOpening5
        '
        Me.UcOpening5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening5.Base = Nothing
        Me.UcOpening5.Controller = Nothing
        Me.UcOpening5.EnableBase = True
        Me.UcOpening5.EnableProposed = True
        Me.UcOpening5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening5.Location = New System.Drawing.Point(3, 592)
        Me.UcOpening5.Name = "UcOpening5"
        Me.UcOpening5.Proposed = Nothing
        Me.UcOpening5.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening5.TabIndex = 792
        '
        'UcOpening6
        '
        Me.UcOpening6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening6.Base = Nothing
        Me.UcOpening6.Controller = Nothing
        Me.UcOpening6.EnableBase = True
        Me.UcOpening6.EnableProposed = True
        Me.UcOpening6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening6.Location = New System.Drawing.Point(3, 734)
        Me.UcOpening6.Name = "UcOpening6"
        Me.UcOpening6.Proposed = Nothing
        Me.UcOpening6.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening6.TabIndex = 793
        '
        'UcOpening7
        '
        Me.UcOpening7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening7.Base = Nothing
        Me.UcOpening7.Controller = Nothing
        Me.UcOpening7.EnableBase = True
        Me.UcOpening7.EnableProposed = True
        Me.UcOpening7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening7.Location = New System.Drawing.Point(3, 876)
        Me.UcOpening7.Name = "UcOpening7"
        Me.UcOpening7.Proposed = Nothing
        Me.UcOpening7.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening7.TabIndex = 794
        '
        'UcOpening8
        '
        Me.UcOpening8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening8.Base = Nothing
        Me.UcOpening8.Controller = Nothing
        Me.UcOpening8.EnableBase = True
        Me.UcOpening8.EnableProposed = True
        Me.UcOpening8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening8.Location = New System.Drawing.Point(3, 1018)
        Me.UcOpening8.Name = "UcOpening8"
        Me.UcOpening8.Proposed = Nothing
        Me.UcOpening8.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening8.TabIndex = 795
        '
        'UcOpening9
        '
        Me.UcOpening9.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening9.Base = Nothing
        Me.UcOpening9.Controller = Nothing
        Me.UcOpening9.EnableBase = True
        Me.UcOpening9.EnableProposed = True
        Me.UcOpening9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening9.Location = New System.Drawing.Point(3, 1160)
        Me.UcOpening9.Name = "UcOpening9"
        Me.UcOpening9.Proposed = Nothing
        Me.UcOpening9.Size = New System.Drawing.Size(747, 135)
        Me.UcOpening9.TabIndex = 796
        '
        'UcOpening10
        '
        Me.UcOpening10.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcOpening10.Base = Nothing
        Me.UcOpening10.Controller = Nothing
        Me.UcOpening10.EnableBase = True
        Me.UcOpening10.EnableProposed = True
        Me.UcOpening10.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcOpening10.Location = New System.Drawing.Point(3, 1301)
        Me.UcOpening10.Name = "UcOpening10"
        Me.UcOpening10.Proposed = Nothing
        Me.UcOpening10.Size = New System.Drawing.Size(747, 136)
        Me.UcOpening10.TabIndex = 797
        '
        'UcCollapsiblePanelResults
        '
        Me.UcCollapsiblePanelResults.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanelResults.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelResults.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelResults.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelResults.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelResults.CanCopyImage = True
        Me.UcCollapsiblePanelResults.Controls.Add(Me.FlowLayoutPanel2)
        Me.UcCollapsiblePanelResults.Curvature = 10
        Me.UcCollapsiblePanelResults.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelResults.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelResults.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelResults.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelResults.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelResults.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanelResults.HeaderCol2 = "Base"
        Me.UcCollapsiblePanelResults.HeaderCol3 = "Proposed"
        Me.UcCollapsiblePanelResults.HeaderCol4 = "Difference"
        Me.UcCollapsiblePanelResults.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelResults.HeaderHeight = 20
        Me.UcCollapsiblePanelResults.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanelResults.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanelResults.HeaderTitle = "Results"
        Me.UcCollapsiblePanelResults.IsCollapisble = True
        Me.UcCollapsiblePanelResults.IsExpanded = True
        Me.UcCollapsiblePanelResults.Location = New System.Drawing.Point(9, 609)
        Me.UcCollapsiblePanelResults.MarginCol1 = 368
        Me.UcCollapsiblePanelResults.MarginCol2 = 452
        Me.UcCollapsiblePanelResults.MarginCol3 = 552
        Me.UcCollapsiblePanelResults.MarginCol4 = 659
        Me.UcCollapsiblePanelResults.MarginTitle = 24
        Me.UcCollapsiblePanelResults.Name = "UcCollapsiblePanelResults"
        Me.UcCollapsiblePanelResults.ShowHelp = False
        Me.UcCollapsiblePanelResults.ShowMaximize = False
        Me.UcCollapsiblePanelResults.Size = New System.Drawing.Size(828, 337)
        Me.UcCollapsiblePanelResults.TabIndex = 2
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEfficiency)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyLosses)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyConsumption)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineAnnualFuelConsumption)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineFluegasEnergy)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyProduct)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineByProductEnergy)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineCO2Emissions)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineOperationCost)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineLosses)
        Me.FlowLayoutPanel2.Controls.Add(Me.ucLineOpeningLosses)
        Me.FlowLayoutPanel2.Controls.Add(Me.ucLineCoolingSystemLosses)
        Me.FlowLayoutPanel2.Controls.Add(Me.ucLineWallLosses)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(1, 22)
        Me.FlowLayoutPanel2.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(751, 312)
        Me.FlowLayoutPanel2.TabIndex = 321
        '
        'LineEfficiency
        '
        Me.LineEfficiency.AutoSize = True
        Me.LineEfficiency.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEfficiency.BaseLeftMargin = 421
        Me.LineEfficiency.IsCalculatingDPIOffSet = False
        Me.LineEfficiency.Location = New System.Drawing.Point(0, 0)
        Me.LineEfficiency.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEfficiency.MaximumSize = New System.Drawing.Size(751, 0)
        Me.LineEfficiency.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEfficiency.Name = "LineEfficiency"
        Me.LineEfficiency.Size = New System.Drawing.Size(751, 24)
        Me.LineEfficiency.SpaceBetweenTxtBox = 23
        Me.LineEfficiency.TabIndex = 0
        Me.LineEfficiency.TabStop = False
        Me.LineEfficiency.Topic = "Furnace efficiency"
        Me.LineEfficiency.TopicLeftMargin = 22
        Me.LineEfficiency.TxtBoxWidth = 88
        Me.LineEfficiency.UnitLeftMargin = 345
        Me.LineEfficiency.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEfficiency.UnitWidth = 65
        '
        'LineEnergyLosses
        '
        Me.LineEnergyLosses.AutoSize = True
        Me.LineEnergyLosses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyLosses.BaseLeftMargin = 421
        Me.LineEnergyLosses.IsCalculatingDPIOffSet = False
        Me.LineEnergyLosses.Location = New System.Drawing.Point(0, 24)
        Me.LineEnergyLosses.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyLosses.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyLosses.Name = "LineEnergyLosses"
        Me.LineEnergyLosses.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyLosses.SpaceBetweenTxtBox = 23
        Me.LineEnergyLosses.TabIndex = 9
        Me.LineEnergyLosses.TabStop = False
        Me.LineEnergyLosses.Topic = "Energy losses"
        Me.LineEnergyLosses.TopicLeftMargin = 22
        Me.LineEnergyLosses.TxtBoxWidth = 88
        Me.LineEnergyLosses.UnitLeftMargin = 345
        Me.LineEnergyLosses.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyLosses.UnitWidth = 65
        '
        'LineEnergyConsumption
        '
        Me.LineEnergyConsumption.AutoSize = True
        Me.LineEnergyConsumption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyConsumption.BaseLeftMargin = 421
        Me.LineEnergyConsumption.IsCalculatingDPIOffSet = False
        Me.LineEnergyConsumption.Location = New System.Drawing.Point(0, 48)
        Me.LineEnergyConsumption.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyConsumption.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyConsumption.Name = "LineEnergyConsumption"
        Me.LineEnergyConsumption.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyConsumption.SpaceBetweenTxtBox = 23
        Me.LineEnergyConsumption.TabIndex = 1
        Me.LineEnergyConsumption.TabStop = False
        Me.LineEnergyConsumption.Topic = "Energy consumption"
        Me.LineEnergyConsumption.TopicLeftMargin = 22
        Me.LineEnergyConsumption.TxtBoxWidth = 88
        Me.LineEnergyConsumption.UnitLeftMargin = 345
        Me.LineEnergyConsumption.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyConsumption.UnitWidth = 65
        '
        'LineAnnualFuelConsumption
        '
        Me.LineAnnualFuelConsumption.AutoSize = True
        Me.LineAnnualFuelConsumption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineAnnualFuelConsumption.BaseLeftMargin = 421
        Me.LineAnnualFuelConsumption.IsCalculatingDPIOffSet = False
        Me.LineAnnualFuelConsumption.Location = New System.Drawing.Point(0, 72)
        Me.LineAnnualFuelConsumption.Margin = New System.Windows.Forms.Padding(0)
        Me.LineAnnualFuelConsumption.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineAnnualFuelConsumption.Name = "LineAnnualFuelConsumption"
        Me.LineAnnualFuelConsumption.Size = New System.Drawing.Size(751, 24)
        Me.LineAnnualFuelConsumption.SpaceBetweenTxtBox = 23
        Me.LineAnnualFuelConsumption.TabIndex = 2
        Me.LineAnnualFuelConsumption.TabStop = False
        Me.LineAnnualFuelConsumption.Topic = "Annual fuel consumption"
        Me.LineAnnualFuelConsumption.TopicLeftMargin = 22
        Me.LineAnnualFuelConsumption.TxtBoxWidth = 88
        Me.LineAnnualFuelConsumption.UnitLeftMargin = 345
        Me.LineAnnualFuelConsumption.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineAnnualFuelConsumption.UnitWidth = 65
        '
        'LineFluegasEnergy
        '
        Me.LineFluegasEnergy.AutoSize = True
        Me.LineFluegasEnergy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFluegasEnergy.BaseLeftMargin = 421
        Me.LineFluegasEnergy.IsCalculatingDPIOffSet = False
        Me.LineFluegasEnergy.Location = New System.Drawing.Point(0, 96)

    End Sub

End Class
End Namespace
