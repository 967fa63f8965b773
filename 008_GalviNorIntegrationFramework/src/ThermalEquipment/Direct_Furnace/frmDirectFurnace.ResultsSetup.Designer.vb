Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.CalculationTool
Imports GalviNor.Integration.Framework.EquipmentElements
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.CustomControl
Imports GalviNor.Integration.Framework.Settings
Imports GalviNor.Util.ErrorHandling
Imports GalviNor.Integration.Framework.InstallationElements
Imports System.Windows
Imports RibbonStyle
Imports Glass
Imports GalviNor.CustomControls.Settings
Imports GalaSoft.MvvmLight.Messaging
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.IO
Namespace ThermalEquipment.Direct_Furnace
Partial Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        LineFluegasEnergy.Margin = New System.Windows.Forms.Padding(0)
        LineFluegasEnergy.MinimumSize = New System.Drawing.Size(751, 0)
        LineFluegasEnergy.Name = "LineFluegasEnergy"
        LineFluegasEnergy.Size = New System.Drawing.Size(751, 24)
        LineFluegasEnergy.SpaceBetweenTxtBox = 23
        LineFluegasEnergy.TabIndex = 3
        LineFluegasEnergy.TabStop = False
        LineFluegasEnergy.Topic = "Energy available in flue gas (Cooled to 20°C)"
        LineFluegasEnergy.TopicLeftMargin = 22
        LineFluegasEnergy.TxtBoxWidth = 88
        LineFluegasEnergy.UnitLeftMargin = 345
        LineFluegasEnergy.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        LineFluegasEnergy.UnitWidth = 65
        '
        'LineEnergyProduct
        '
        LineEnergyProduct.AutoSize = True
        LineEnergyProduct.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        LineEnergyProduct.BaseLeftMargin = 421
        LineEnergyProduct.IsCalculatingDPIOffSet = False
        LineEnergyProduct.Location = New System.Drawing.Point(0, 120)
        LineEnergyProduct.Margin = New System.Windows.Forms.Padding(0)
        LineEnergyProduct.MinimumSize = New System.Drawing.Size(751, 0)
        LineEnergyProduct.Name = "LineEnergyProduct"
        LineEnergyProduct.Size = New System.Drawing.Size(751, 24)
        LineEnergyProduct.SpaceBetweenTxtBox = 23
        LineEnergyProduct.TabIndex = 4
        LineEnergyProduct.TabStop = False
        LineEnergyProduct.Topic = "Energy available in product (Cooled to 20°C)"
        LineEnergyProduct.TopicLeftMargin = 22
        LineEnergyProduct.TxtBoxWidth = 88
        LineEnergyProduct.UnitLeftMargin = 345
        LineEnergyProduct.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        LineEnergyProduct.UnitWidth = 65
        '
        'LineByProductEnergy
        '
        LineByProductEnergy.AutoSize = True
        LineByProductEnergy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        LineByProductEnergy.BaseLeftMargin = 421
        LineByProductEnergy.IsCalculatingDPIOffSet = False
        LineByProductEnergy.Location = New System.Drawing.Point(0, 144)
        LineByProductEnergy.Margin = New System.Windows.Forms.Padding(0)
        LineByProductEnergy.MinimumSize = New System.Drawing.Size(751, 0)
        LineByProductEnergy.Name = "LineByProductEnergy"
        LineByProductEnergy.Size = New System.Drawing.Size(751, 24)
        LineByProductEnergy.SpaceBetweenTxtBox = 23
        LineByProductEnergy.TabIndex = 5
        LineByProductEnergy.TabStop = False
        LineByProductEnergy.Topic = "Energy available in by product (Cooled to 20°C)"
        LineByProductEnergy.TopicLeftMargin = 22
        LineByProductEnergy.TxtBoxWidth = 88
        LineByProductEnergy.UnitLeftMargin = 345
        LineByProductEnergy.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        LineByProductEnergy.UnitWidth = 65
        '
        'LineCO2Emissions
        '
        LineCO2Emissions.AutoSize = True
        LineCO2Emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        LineCO2Emissions.BaseLeftMargin = 421
        LineCO2Emissions.IsCalculatingDPIOffSet = False
        LineCO2Emissions.Location = New System.Drawing.Point(0, 168)
        LineCO2Emissions.Margin = New System.Windows.Forms.Padding(0)
        LineCO2Emissions.MinimumSize = New System.Drawing.Size(751, 0)
        LineCO2Emissions.Name = "LineCO2Emissions"
        LineCO2Emissions.Size = New System.Drawing.Size(751, 24)
        LineCO2Emissions.SpaceBetweenTxtBox = 23
        LineCO2Emissions.TabIndex = 7
        LineCO2Emissions.TabStop = False
        LineCO2Emissions.Topic = "CO2 emissions"
        LineCO2Emissions.TopicLeftMargin = 22
        LineCO2Emissions.TxtBoxWidth = 88
        LineCO2Emissions.UnitLeftMargin = 345
        LineCO2Emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        LineCO2Emissions.UnitWidth = 65
        '
        'LineOperationCost
        '
        LineOperationCost.AutoSize = True
        LineOperationCost.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        LineOperationCost.BaseLeftMargin = 421
        LineOperationCost.IsCalculatingDPIOffSet = False
        LineOperationCost.Location = New System.Drawing.Point(0, 192)
        LineOperationCost.Margin = New System.Windows.Forms.Padding(0)
        LineOperationCost.MinimumSize = New System.Drawing.Size(751, 0)
        LineOperationCost.Name = "LineOperationCost"
        LineOperationCost.Size = New System.Drawing.Size(751, 24)
        LineOperationCost.SpaceBetweenTxtBox = 23
        LineOperationCost.TabIndex = 6
        LineOperationCost.TabStop = False
        LineOperationCost.Topic = "Operation cost"
        LineOperationCost.TopicLeftMargin = 22
        LineOperationCost.TxtBoxWidth = 88
        LineOperationCost.UnitLeftMargin = 345
        LineOperationCost.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        LineOperationCost.UnitWidth = 65
        '
        'LineLosses
        '
        LineLosses.AutoSize = True
        LineLosses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        LineLosses.BaseLeftMargin = 421
        LineLosses.IsCalculatingDPIOffSet = False
        LineLosses.Location = New System.Drawing.Point(0, 216)
        LineLosses.Margin = New System.Windows.Forms.Padding(0)
        LineLosses.MinimumSize = New System.Drawing.Size(751, 0)
        LineLosses.Name = "LineLosses"
        LineLosses.Size = New System.Drawing.Size(751, 24)
        LineLosses.SpaceBetweenTxtBox = 23
        LineLosses.TabIndex = 8
        LineLosses.TabStop = False
        LineLosses.Topic = "Losses"
        LineLosses.TopicLeftMargin = 22
        LineLosses.TxtBoxWidth = 88
        LineLosses.UnitLeftMargin = 345
        LineLosses.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        LineLosses.UnitWidth = 65
        '
        'ucLineOpeningLosses
        '
        ucLineOpeningLosses.AutoSize = True
        ucLineOpeningLosses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ucLineOpeningLosses.BaseLeftMargin = 421
        ucLineOpeningLosses.IsCalculatingDPIOffSet = False
        ucLineOpeningLosses.Location = New System.Drawing.Point(0, 240)
        ucLineOpeningLosses.Margin = New System.Windows.Forms.Padding(0)
        ucLineOpeningLosses.MinimumSize = New System.Drawing.Size(751, 0)
        ucLineOpeningLosses.Name = "ucLineOpeningLosses"
        ucLineOpeningLosses.Size = New System.Drawing.Size(751, 24)
        ucLineOpeningLosses.SpaceBetweenTxtBox = 23
        ucLineOpeningLosses.TabIndex = 10
        ucLineOpeningLosses.TabStop = False
        ucLineOpeningLosses.Topic = "Opening Losses"
        ucLineOpeningLosses.TopicLeftMargin = 22
        ucLineOpeningLosses.TxtBoxWidth = 88
        ucLineOpeningLosses.UnitLeftMargin = 345
        ucLineOpeningLosses.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        ucLineOpeningLosses.UnitWidth = 65
        '
        'ucLineCoolingSystemLosses
        '
        ucLineCoolingSystemLosses.AutoSize = True
        ucLineCoolingSystemLosses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ucLineCoolingSystemLosses.BaseLeftMargin = 421
        ucLineCoolingSystemLosses.IsCalculatingDPIOffSet = False
        ucLineCoolingSystemLosses.Location = New System.Drawing.Point(0, 264)
        ucLineCoolingSystemLosses.Margin = New System.Windows.Forms.Padding(0)
        ucLineCoolingSystemLosses.MinimumSize = New System.Drawing.Size(751, 0)
        ucLineCoolingSystemLosses.Name = "ucLineCoolingSystemLosses"
        ucLineCoolingSystemLosses.Size = New System.Drawing.Size(751, 24)
        ucLineCoolingSystemLosses.SpaceBetweenTxtBox = 23
        ucLineCoolingSystemLosses.TabIndex = 11
        ucLineCoolingSystemLosses.TabStop = False
        ucLineCoolingSystemLosses.Topic = "Cooling system Losses"
        ucLineCoolingSystemLosses.TopicLeftMargin = 22
        ucLineCoolingSystemLosses.TxtBoxWidth = 88
        ucLineCoolingSystemLosses.UnitLeftMargin = 345
        ucLineCoolingSystemLosses.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        ucLineCoolingSystemLosses.UnitWidth = 65
        '
        'ucLineWallLosses
        '
        ucLineWallLosses.AutoSize = True
        ucLineWallLosses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ucLineWallLosses.BaseLeftMargin = 421
        ucLineWallLosses.IsCalculatingDPIOffSet = False
        ucLineWallLosses.Location = New System.Drawing.Point(0, 288)
        ucLineWallLosses.Margin = New System.Windows.Forms.Padding(0)
        ucLineWallLosses.MinimumSize = New System.Drawing.Size(751, 0)
        ucLineWallLosses.Name = "ucLineWallLosses"
        ucLineWallLosses.Size = New System.Drawing.Size(751, 24)
        ucLineWallLosses.SpaceBetweenTxtBox = 23
        ucLineWallLosses.TabIndex = 12
        ucLineWallLosses.TabStop = False
        ucLineWallLosses.Topic = "Walls Losses"
        ucLineWallLosses.TopicLeftMargin = 22
        ucLineWallLosses.TxtBoxWidth = 88
        ucLineWallLosses.UnitLeftMargin = 345
        ucLineWallLosses.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        ucLineWallLosses.UnitWidth = 65
        '
        'UcEquipmentBar1
        '
        UcEquipmentBar1.BackColor1 = System.Drawing.Color.Empty
        UcEquipmentBar1.BackColor2 = System.Drawing.Color.Empty
        UcEquipmentBar1.BlockCopyBaseToProposed = False
        UcEquipmentBar1.BlockCopyProposedToBase = False
        UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
        UcEquipmentBar1.Location = New System.Drawing.Point(0, 0)
        UcEquipmentBar1.Name = "UcEquipmentBar1"
        UcEquipmentBar1.Size = New System.Drawing.Size(1209, 31)
        UcEquipmentBar1.TabIndex = 0
        '
        'frmDirectFurnace
        '
        AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        AutoScroll = True
        ClientSize = New System.Drawing.Size(1226, 877)
        Controls.Add(UcCollapsiblePanelResults)
        Controls.Add(TabControl1)
        Controls.Add(FlowLayoutPanel1)
        Controls.Add(UcEquipmentBar1)
        Location = New System.Drawing.Point(-2, 0)
        Name = "frmDirectFurnace"
        Text = "frmDirectFurnace"
        TabControl1.ResumeLayout(False)
        GeneralDescription.ResumeLayout(False)
        GeneralDescription.PerformLayout()
        FlowLayoutPanel4.ResumeLayout(False)
        FlowLayoutPanel4.PerformLayout()
        UcCollapsiblePanelFossilFuel1.ResumeLayout(False)
        UcCollapsiblePanelFossilFuel1.PerformLayout()
        FlowLayoutPanelFossilFuel.ResumeLayout(False)
        UcCollapsiblePanelOther.ResumeLayout(False)
        Panel63.ResumeLayout(False)
        Panel63.PerformLayout()
        CType(cmdHelpSteamProductionEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Panel62.ResumeLayout(False)
        Panel62.PerformLayout()
        CType(cmdHelpSteamSuperheat, System.ComponentModel.ISupportInitialize).EndInit()
        Panel59.ResumeLayout(False)
        Panel59.PerformLayout()
        Panel60.ResumeLayout(False)
        Panel60.PerformLayout()
        CType(cmdHelpSteamFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        Panel61.ResumeLayout(False)
        Panel61.PerformLayout()
        CType(cmdHelpSteamPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Panel58.ResumeLayout(False)
        Panel58.PerformLayout()
        CType(cmdHelpEnergyConsumed, System.ComponentModel.ISupportInitialize).EndInit()
        Panel57.ResumeLayout(False)
        Panel57.PerformLayout()
        Panel40.ResumeLayout(False)
        Panel40.PerformLayout()
        Panel42.ResumeLayout(False)
        Panel42.PerformLayout()
        CType(cmdHelpElectricRatedPower, System.ComponentModel.ISupportInitialize).EndInit()
        Panel44.ResumeLayout(False)
        Panel44.PerformLayout()
        CType(cmdHelpElectricRatedPowerPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        UcCollapsiblePanelInjection.ResumeLayout(False)
        Panel43.ResumeLayout(False)
        Panel43.PerformLayout()
        CType(cmdHelpHasO2Injected, System.ComponentModel.ISupportInitialize).EndInit()
        Panel45.ResumeLayout(False)
        Panel45.PerformLayout()
        CType(cmdHelpHasAirInjected, System.ComponentModel.ISupportInitialize).EndInit()
        Panel48.ResumeLayout(False)
        Panel48.PerformLayout()
        CType(cmdHelpAirInjectionPreheating, System.ComponentModel.ISupportInitialize).EndInit()
        Panel54.ResumeLayout(False)
        Panel54.PerformLayout()
        CType(cmdHelpO2InjectionFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        Panel55.ResumeLayout(False)
        Panel55.PerformLayout()
        CType(cmdHelpO2InjectionPurity, System.ComponentModel.ISupportInitialize).EndInit()
        Panel56.ResumeLayout(False)
        Panel56.PerformLayout()
        CType(cmdHelpO2InjectionTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Panel51.ResumeLayout(False)
        Panel51.PerformLayout()
        CType(cmdHelpAirInjectionFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        Panel50.ResumeLayout(False)
        Panel50.PerformLayout()
        CType(cmdHelpAirInjectionAbsoluteHumidity, System.ComponentModel.ISupportInitialize).EndInit()
        Panel47.ResumeLayout(False)
        Panel47.PerformLayout()
        CType(cmdHelpAirInjectionTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        GeneralDescriptionFlowPanel.ResumeLayout(False)
        GeneralDescriptionFlowPanel.PerformLayout()
        UcCollapsiblePanelGeneralDescription.ResumeLayout(False)
        Panel9.ResumeLayout(False)
        Panel9.PerformLayout()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Panel15.ResumeLayout(False)
        Panel15.PerformLayout()
        CType(txtProposedNbFossilFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtBaseNbFossilFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cmdHelpNumberFossilFuel, System.ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(cmdHelpFurnaceTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Panel3.ResumeLayout(False)
        Panel3.PerformLayout()
        CType(cmdHelpDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        CType(cmdHelpOperatingHours, System.ComponentModel.ISupportInitialize).EndInit()
        Material.ResumeLayout(False)
        Material.PerformLayout()
        UcCollapsibleMaterial.ResumeLayout(False)
        Panel66.ResumeLayout(False)
        Panel66.PerformLayout()
        CType(cmdHelpFurnaceLoadTemperatureOut, System.ComponentModel.ISupportInitialize).EndInit()
        Panel77.ResumeLayout(False)
        Panel77.PerformLayout()
        CType(cmdHelpFurnaceLoadCPIn, System.ComponentModel.ISupportInitialize).EndInit()
        Panel65.ResumeLayout(False)
        Panel65.PerformLayout()
        CType(cmdHelpFurnaceLoadTemperatureIn, System.ComponentModel.ISupportInitialize).EndInit()
        Panel75.ResumeLayout(False)
        Panel75.PerformLayout()
        CType(cmdHelpFurnaceLoadHumidityIn, System.ComponentModel.ISupportInitialize).EndInit()
        Panel70.ResumeLayout(False)
        Panel70.PerformLayout()
        CType(cmdHelpFurnaceLoadFusingTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Panel25.ResumeLayout(False)
        Panel25.PerformLayout()
        CType(cmdHelpViewByProducts, System.ComponentModel.ISupportInitialize).EndInit()
        PanelViewHeatRecoverySequence.ResumeLayout(False)
        PanelViewHeatRecoverySequence.PerformLayout()
        CType(cmdHelpViewAdditionalMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Panel82.ResumeLayout(False)
        Panel82.PerformLayout()
        CType(cmdHelpFurnaceLoadCOReleased, System.ComponentModel.ISupportInitialize).EndInit()
        Panel80.ResumeLayout(False)
        Panel80.PerformLayout()
        CType(cmdHelpFurnaceLoadEnergyReleased, System.ComponentModel.ISupportInitialize).EndInit()
        Panel83.ResumeLayout(False)
        Panel83.PerformLayout()
        CType(cmdHelpFurnaceLoadO2Released, System.ComponentModel.ISupportInitialize).EndInit()
        Panel84.ResumeLayout(False)
        Panel84.PerformLayout()
        CType(cmdHelpFurnaceLoadCO2Released, System.ComponentModel.ISupportInitialize).EndInit()
        Panel81.ResumeLayout(False)
        Panel81.PerformLayout()
        CType(cmdHelpFurnaceLoadMaterialReacting, System.ComponentModel.ISupportInitialize).EndInit()
        Panel78.ResumeLayout(False)
        Panel78.PerformLayout()
        CType(cmdHelpFurnaceLoadCPOut, System.ComponentModel.ISupportInitialize).EndInit()
        Panel76.ResumeLayout(False)
        Panel76.PerformLayout()
        CType(cmdHelpFurnaceLoadHumidityOut, System.ComponentModel.ISupportInitialize).EndInit()
        Panel69.ResumeLayout(False)
        Panel69.PerformLayout()
        CType(cmdHelpFurnaceLoadPreheating, System.ComponentModel.ISupportInitialize).EndInit()
        Panel64.ResumeLayout(False)
        Panel64.PerformLayout()
        CType(cmdHelpFurnaceLoadMaterialType, System.ComponentModel.ISupportInitialize).EndInit()
        Panel67.ResumeLayout(False)
        Panel67.PerformLayout()
        CType(cmdHelpFurnaceLoadFlowIn, System.ComponentModel.ISupportInitialize).EndInit()
        Panel68.ResumeLayout(False)
        Panel68.PerformLayout()
        CType(cmdHelpFurnaceLoadFlowOut, System.ComponentModel.ISupportInitialize).EndInit()
        Panel71.ResumeLayout(False)
        Panel71.PerformLayout()
        CType(cmdHelpFurnaceLoadIsFusing, System.ComponentModel.ISupportInitialize).EndInit()
        Panel72.ResumeLayout(False)
        Panel72.PerformLayout()
        CType(cmdHelpFurnaceLoadFusingLatentHeat, System.ComponentModel.ISupportInitialize).EndInit()
        Panel73.ResumeLayout(False)
        Panel73.PerformLayout()
        Panel74.ResumeLayout(False)
        Panel74.PerformLayout()
        CType(cmdHelpFurnaceLoadMaterialDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Losses.ResumeLayout(False)
        Losses.PerformLayout()
        FlowLayoutPanelLosses.ResumeLayout(False)
        FlowLayoutPanelLosses.PerformLayout()
        UcCollapsiblePanelFluegas.ResumeLayout(False)
        UcCollapsiblePanelFluegas.PerformLayout()
        Panel8.ResumeLayout(False)
        Panel8.PerformLayout()
        CType(cmdHelpFluegasLosses, System.ComponentModel.ISupportInitialize).EndInit()
        Panel7.ResumeLayout(False)
        Panel7.PerformLayout()
        CType(cmdHelpH2Losses, System.ComponentModel.ISupportInitialize).EndInit()
        Panel4.ResumeLayout(False)
        Panel4.PerformLayout()
        CType(cmdHelpCOLosses, System.ComponentModel.ISupportInitialize).EndInit()
        Panel5.ResumeLayout(False)
        Panel5.PerformLayout()
        CType(cmdHelpTotalLosses, System.ComponentModel.ISupportInitialize).EndInit()
        Panel289.ResumeLayout(False)
        Panel289.PerformLayout()
        CType(cmdHelpFlueGasesTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Panel288.ResumeLayout(False)
        Panel288.PerformLayout()
        CType(cmdHelpFlueGasesO2, System.ComponentModel.ISupportInitialize).EndInit()
        Panel284.ResumeLayout(False)
        Panel284.PerformLayout()
        CType(cmdHelpFlueGasesH2O, System.ComponentModel.ISupportInitialize).EndInit()
        Panel286.ResumeLayout(False)
        Panel286.PerformLayout()
        CType(cmdHelpFlueGasesH2, System.ComponentModel.ISupportInitialize).EndInit()
        Panel285.ResumeLayout(False)
        Panel285.PerformLayout()
        CType(cmdHelpFlueGasesCO, System.ComponentModel.ISupportInitialize).EndInit()
        Panel283.ResumeLayout(False)
        Panel283.PerformLayout()
        CType(cmdHelpFlueGasesCO2, System.ComponentModel.ISupportInitialize).EndInit()
        UcCollapsiblePanelWalls.ResumeLayout(False)
        PanelHasWalls.ResumeLayout(False)
        PanelHasWalls.PerformLayout()
        CType(cmdHelpHasWalls, System.ComponentModel.ISupportInitialize).EndInit()
        Panel213.ResumeLayout(False)
        Panel213.PerformLayout()
        CType(cmdHelpWallAverageTemperatureSurface, System.ComponentModel.ISupportInitialize).EndInit()
        Panel201.ResumeLayout(False)
        Panel201.PerformLayout()
        CType(cmdHelpWallAmbientTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Panel215.ResumeLayout(False)
        Panel215.PerformLayout()
        CType(cmdHelpWallTotalAverageSurface, System.ComponentModel.ISupportInitialize).EndInit()
        UcCollapsiblePanelCoolingCircuit.ResumeLayout(False)
        UcCollapsiblePanelCoolingCircuit.PerformLayout()
        Panel162.ResumeLayout(False)
        Panel162.PerformLayout()
        FlowLayoutPanelCoolingCircuit.ResumeLayout(False)
        PanelNbCoolingCircuit.ResumeLayout(False)
        PanelNbCoolingCircuit.PerformLayout()
        CType(txtProposedNbCoolingCircuit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtBaseNbCoolingCircuit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cmdHelpNbCoolingCircuits, System.ComponentModel.ISupportInitialize).EndInit()
        UcCollapsiblePanelOpenings.ResumeLayout(False)
        UcCollapsiblePanelOpenings.PerformLayout()
        FlowLayoutPanelOpenings.ResumeLayout(False)
        Panel278.ResumeLayout(False)
        Panel278.PerformLayout()
        CType(txtProposedNbOpening, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtBaseNbOpening, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cmdHelpNbOpenings, System.ComponentModel.ISupportInitialize).EndInit()
        UcCollapsiblePanelResults.ResumeLayout(False)
        UcCollapsiblePanelResults.PerformLayout()
        FlowLayoutPanel2.ResumeLayout(False)
        FlowLayoutPanel2.PerformLayout()
        ResumeLayout(False)
        PerformLayout()

    End Sub

#End Region

End Class
End Namespace
