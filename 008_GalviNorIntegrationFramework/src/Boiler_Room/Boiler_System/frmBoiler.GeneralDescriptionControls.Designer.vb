Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Namespace Boiler_Room.Boiler_System
Partial Class frmBoiler
    Inherits System.Windows.Forms.Form

      Friend WithEvents txtBaseFlueGasTemperatureBeforeFeedwater As System.Windows.Forms.TextBox
      Friend WithEvents lblXFluegasTemperatureBefore As System.Windows.Forms.Label
      Friend WithEvents lblXSteamProduced As System.Windows.Forms.Label
      Friend WithEvents txtBaseSteamProduced As System.Windows.Forms.TextBox
      Friend WithEvents txtBaseFlueGasFinalTemperature As System.Windows.Forms.TextBox
      Friend WithEvents lblXFluegasTemperatureAfter As System.Windows.Forms.Label
      Friend WithEvents chkBaseEconomizerInstalled As System.Windows.Forms.CheckBox
      Friend WithEvents txtBaseOperatingPressure As System.Windows.Forms.TextBox
      Friend WithEvents lblXOperatingPressure As System.Windows.Forms.Label
      Friend WithEvents txtBaseBoilerCapacity As System.Windows.Forms.TextBox
      Friend WithEvents lblXCapacity As System.Windows.Forms.Label
      Friend WithEvents cboBaseFuelType As System.Windows.Forms.ComboBox
      Friend WithEvents lblXFuelType As System.Windows.Forms.Label
      Friend WithEvents txtProposedFlueGasFinalTemperature As System.Windows.Forms.TextBox
      Friend WithEvents chkProposedLoadVariation As System.Windows.Forms.CheckBox
      Friend WithEvents txtProposedFlueGasTemperatureBeforeFeedwater As System.Windows.Forms.TextBox
      Friend WithEvents chkProposedEconomizerInstalled As System.Windows.Forms.CheckBox
      Friend WithEvents txtProposedSteamProduced As System.Windows.Forms.TextBox
      Friend WithEvents txtProposedOperatingPressure As System.Windows.Forms.TextBox
      Friend WithEvents txtProposedBoilerCapacity As System.Windows.Forms.TextBox
      Friend WithEvents cboProposedFuelType As System.Windows.Forms.ComboBox
      Friend WithEvents lblXOperatingHours As System.Windows.Forms.Label
      Friend WithEvents txtBaseOperatingHours As System.Windows.Forms.TextBox
      Friend WithEvents txtProposedOperatingHours As System.Windows.Forms.TextBox
      Friend WithEvents lblXSteamtemperature As System.Windows.Forms.Label
      Friend WithEvents cmdBaseShowGeneralInfo As System.Windows.Forms.Button
      Friend WithEvents cmdProposedShowGeneralInfo As System.Windows.Forms.Button
      Friend WithEvents UcCollapsiblePanel4 As ucCollapsiblePanel
      Friend WithEvents PanelSaturationTemperature As System.Windows.Forms.Panel
      Friend WithEvents PanelSteamProduction As System.Windows.Forms.Panel
      Friend WithEvents PanelOperatingTemperature As System.Windows.Forms.Panel
      Friend WithEvents ucCoolOperatingPressureUnit As ucCoolCombobox
      Friend WithEvents PanelFuelType As System.Windows.Forms.Panel
      Friend WithEvents PanelBoilerCapacity As System.Windows.Forms.Panel
      Friend WithEvents UcCoolBoilerCapacityUnit As ucCoolCombobox
      Friend WithEvents ucCoolSteamProductionUnit As ucCoolCombobox
      Friend WithEvents ucCoolSaturationTemperatureUnit As ucCoolCombobox
      Friend WithEvents PanelTemperatureBeforeFeedwaterEconomizer As System.Windows.Forms.Panel
      Friend WithEvents ucCoolFlueGasTemperatureBeforeFeedwaterUnit As ucCoolCombobox
      Friend WithEvents PanelEcomonizerForFeedwaterPreheating As System.Windows.Forms.Panel
      Friend WithEvents Label5 As System.Windows.Forms.Label
      Friend WithEvents PanelFlueGasFinalTemperature As System.Windows.Forms.Panel
      Friend WithEvents ucCoolFlueGasFinalTemperatureUnit As ucCoolCombobox
      Friend WithEvents PanelOperatingHours As System.Windows.Forms.Panel
      Friend WithEvents ucCoolOperatingHoursUnit As ucCoolCombobox
      Friend WithEvents UcCollapsiblePanel3 As ucCollapsiblePanel
      Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
      Friend WithEvents lblProposedSteamTemperature As System.Windows.Forms.TextBox
      Friend WithEvents lblBaseSteamTemperature As System.Windows.Forms.TextBox
      Friend WithEvents PanelStreamLoadVariation As System.Windows.Forms.Panel
      Friend WithEvents lblXSteamLoadVariation As System.Windows.Forms.Label
      Friend WithEvents PanelCombustionAirInitialTemperature As Windows.Forms.Panel
    Friend WithEvents ucCoolCombustionAirInitialTemperatureUnit As ucCoolCombobox
      Friend WithEvents lblXAirInitialTemperature As Windows.Forms.Label
      Friend WithEvents txtBaseCombustionAirInitialTemperature As Windows.Forms.TextBox
      Friend WithEvents txtProposedCombustionAirInitialTemperature As Windows.Forms.TextBox
    Friend WithEvents PanelRelativeHumidityAtInitialTemperature As Windows.Forms.Panel
    Friend WithEvents ucCoolCombustionAirHumidityUnit As ucCoolCombobox
    Friend WithEvents lblXRelativeHumidity As Windows.Forms.Label
    Friend WithEvents txtBaseCombustionAirHumidity As Windows.Forms.TextBox
    Friend WithEvents txtProposedCombustionAirHumidity As Windows.Forms.TextBox
    Friend WithEvents PanelFlueGasO2 As Windows.Forms.Panel
    Friend WithEvents ucCoolExcessAirUnit As ucCoolCombobox
    Friend WithEvents txtProposedExcessAir As Windows.Forms.TextBox
    Friend WithEvents lblProposedExcessAir As Windows.Forms.Label
    Friend WithEvents txtBaseExcessAir As Windows.Forms.TextBox
    Friend WithEvents lblBaseExcessAir As Windows.Forms.Label
    Friend WithEvents PanelFlueGasCO As Windows.Forms.Panel
End Class
End Namespace
