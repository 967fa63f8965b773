Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace ThermalEquipment.Direct_Furnace
Partial Class frmDirectFurnace
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdHelpWallAmbientTemperature As PictureBox
    Friend WithEvents UcCoolWallsAmbientTemperatureUnit As ucCoolCombobox
    Friend WithEvents lblXWallsAmbientTemperature As Label
    Friend WithEvents txtBaseWallsAmbientTemperature As TextBox
    Friend WithEvents txtProposedWallsAmbientTemperature As TextBox
    Friend WithEvents Panel215 As Panel
    Friend WithEvents cmdHelpWallTotalAverageSurface As PictureBox
    Friend WithEvents UcCoolWallsTotalAverageSurfaceUnit As ucCoolCombobox
    Friend WithEvents lblXWallsCoveringSurface As Label
    Friend WithEvents txtBaseWallsCoveringSurface As TextBox
    Friend WithEvents txtProposedWallsCoveringSurface As TextBox
    Friend WithEvents UcCollapsiblePanelCoolingCircuit As ucCollapsiblePanel
    Friend WithEvents Panel162 As Panel
    Friend WithEvents FlowLayoutPanelCoolingCircuit As FlowLayoutPanel
    Friend WithEvents UcCoolingCircuit1 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit2 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit3 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit4 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit5 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit6 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit7 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit8 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit9 As ucCoolingCircuit
    Friend WithEvents UcCoolingCircuit10 As ucCoolingCircuit
    Friend WithEvents UcCollapsiblePanelOpenings As ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanelOpenings As FlowLayoutPanel
    Friend WithEvents UcOpening1 As ucOpening
    Friend WithEvents UcOpening2 As ucOpening
    Friend WithEvents UcOpening3 As ucOpening
    Friend WithEvents UcOpening4 As ucOpening
    Friend WithEvents UcOpening5 As ucOpening
    Friend WithEvents UcOpening6 As ucOpening
    Friend WithEvents UcOpening7 As ucOpening
    Friend WithEvents UcOpening8 As ucOpening
    Friend WithEvents UcOpening9 As ucOpening
    Friend WithEvents UcOpening10 As ucOpening
    Friend WithEvents Panel7 As Panel
    Friend WithEvents cmdHelpH2Losses As PictureBox
    Friend WithEvents UcCoolFluegasesH2Losses As ucCoolCombobox
    Friend WithEvents lblXLossesH2 As Label
    Friend WithEvents txtBaseFluegasH2Losses As TextBox
    Friend WithEvents txtProposedFluegasH2Losses As TextBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents cmdHelpCOLosses As PictureBox
    Friend WithEvents UcCoolFluegasesCOLosses As ucCoolCombobox
    Friend WithEvents lblXLossesCO As Label
    Friend WithEvents txtBaseFluegasCOLosses As TextBox
    Friend WithEvents txtProposedFluegasCOLosses As TextBox
    Friend WithEvents Panel5 As Panel
    Friend WithEvents cmdHelpTotalLosses As PictureBox
    Friend WithEvents UcCoolFluegasesTotalLosses As ucCoolCombobox
    Friend WithEvents lblXLossesTotal As Label
    Friend WithEvents txtBaseFluegasTotalLosses As TextBox
    Friend WithEvents txtProposedFluegasTotalLosses As TextBox
    Friend WithEvents lblXLosses As Label
    Friend WithEvents txtBaseNbFossilFuel As NumericUpDown
    Friend WithEvents txtProposedNbFossilFuel As NumericUpDown
    Friend WithEvents UcEmissivityWall As ucEmissivity
    Friend WithEvents cmdProposedOtherAirPreheating As Button
    Friend WithEvents cmdBaseOtherAirPreheating As Button
    Friend WithEvents cmdProposedFurnaceLoadPreheating As Button
    Friend WithEvents cmdBaseFurnaceLoadPreheating As Button
    Friend WithEvents Panel9 As Panel
    Friend WithEvents chkProposedSameMainEnergySource As CheckBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblXProposedCaseUsingBaseModel As Label
    Friend WithEvents LineEnergyLosses As ucLineNode
    Friend WithEvents lblXAirInjectionHumidity As Label
    Friend WithEvents Panel77 As Panel
    Friend WithEvents cmdHelpFurnaceLoadCPIn As PictureBox
    Friend WithEvents UcCoolCpIn As ucCoolCombobox

End Class
End Namespace
