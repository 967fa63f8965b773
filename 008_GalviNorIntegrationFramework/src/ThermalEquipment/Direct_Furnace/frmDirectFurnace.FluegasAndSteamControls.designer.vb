Namespace ThermalEquipment.Direct_Furnace
    Partial Class frmDirectFurnace
        Inherits System.Windows.Forms.Form


        Friend WithEvents cmdHelpFlueGasesO2 As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolFluegasO2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXFluegasO2 As System.Windows.Forms.Label
        Friend WithEvents txtBaseFluegasO2 As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedFluegasO2 As System.Windows.Forms.TextBox
        Friend WithEvents Panel284 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpFlueGasesH2O As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolFluegasH2O As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXFluegasH2O As System.Windows.Forms.Label
        Friend WithEvents txtBaseFluegasH2O As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedFluegasH2O As System.Windows.Forms.TextBox
        Friend WithEvents Panel286 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpFlueGasesH2 As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolFluegasH2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXFluegasH2 As System.Windows.Forms.Label
        Friend WithEvents txtBaseFluegasH2 As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedFluegasH2 As System.Windows.Forms.TextBox
        Friend WithEvents Panel285 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpFlueGasesCO As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolFluegasCO As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXFluegasCO As System.Windows.Forms.Label
        Friend WithEvents txtBaseFluegasCO As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedFluegasCO As System.Windows.Forms.TextBox
        Friend WithEvents Panel283 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpFlueGasesCO2 As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolFluegasCO2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXFluegasCO2 As System.Windows.Forms.Label
        Friend WithEvents txtBaseFluegasCO2 As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedFluegasCO2 As System.Windows.Forms.TextBox
        Friend WithEvents FlowLayoutPanelFossilFuel As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents UcFossilFuel1 As ucBurnerInfo
        Friend WithEvents UcFossilFuel2 As ucBurnerInfo
        Friend WithEvents UcFossilFuel3 As ucBurnerInfo
        Friend WithEvents UcCollapsiblePanelOther As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Friend WithEvents Panel63 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpSteamProductionEfficiency As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolSteamProductionEfficiency As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXSteamProductionEfficiency As System.Windows.Forms.Label
        Friend WithEvents txtBaseSteamProductionEfficiency As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedSteamProductionEfficiency As System.Windows.Forms.TextBox
        Friend WithEvents Panel62 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpSteamSuperheat As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolSteamSuperheat As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXSteamSuperheat As System.Windows.Forms.Label
        Friend WithEvents txtBaseSteamSuperheat As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedSteamSuperheat As System.Windows.Forms.TextBox
        Friend WithEvents Panel59 As System.Windows.Forms.Panel
        Friend WithEvents lblXSteamPower As System.Windows.Forms.Label
        Friend WithEvents Panel60 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpSteamFlowRate As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolSteamFlowrate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXSteamFlowrate As System.Windows.Forms.Label
        Friend WithEvents txtBaseSteamFlowrate As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedSteamFlowrate As System.Windows.Forms.TextBox
        Friend WithEvents Panel61 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpSteamPressure As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolSteamPressure As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXSteamPressure As System.Windows.Forms.Label
        Friend WithEvents txtBaseSteamPressure As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedSteamPressure As System.Windows.Forms.TextBox
        Friend WithEvents Panel58 As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpEnergyConsumed As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolOtherEnergyUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents lblXOtherEnergyConsumed As System.Windows.Forms.Label
        Friend WithEvents txtBaseOtherEnergy As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedOtherEnergy As System.Windows.Forms.TextBox
        Friend WithEvents Panel57 As System.Windows.Forms.Panel
        Friend WithEvents lblXOtherEnergy As System.Windows.Forms.Label
        Friend WithEvents Panel40 As System.Windows.Forms.Panel
        Friend WithEvents lblXElectricPower As System.Windows.Forms.Label
        Friend WithEvents Panel42 As System.Windows.Forms.Panel

    End Class
End Namespace
