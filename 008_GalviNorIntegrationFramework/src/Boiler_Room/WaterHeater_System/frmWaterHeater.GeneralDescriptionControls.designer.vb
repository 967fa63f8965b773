Namespace Boiler_Room.WaterHeater_System
Partial Class frmWaterHeater
    Inherits System.Windows.Forms.Form

    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UcCollapsibleGeneralDescription As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelLoop As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpBoilerCapacity As System.Windows.Forms.PictureBox
    Friend WithEvents UcCollapsiblePanel3 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelCpIn As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpCpIn As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolCpInUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFlowCpIn As System.Windows.Forms.Label
    Friend WithEvents txtBaseCpIn As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedCpIn As System.Windows.Forms.TextBox
    Friend WithEvents PanelMakeupWaterTemperature As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpMakeupWaterTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolMakeupWaterTemperatureUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXMakeupWaterTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseMakeupWaterTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedMakeupWaterTemperature As System.Windows.Forms.TextBox
    Friend WithEvents PanelCpOut As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpCpOut As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolCpOutUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFlowCpOut As System.Windows.Forms.Label
    Friend WithEvents txtBaseCpOut As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedCpOut As System.Windows.Forms.TextBox
    Friend WithEvents PanelReturnPercentage As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpReturnPercentage As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolReturnPercentage As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXReturnPercentage As System.Windows.Forms.Label
    Friend WithEvents txtBaseReturnPercentage As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedReturnPercentage As System.Windows.Forms.TextBox
    Friend WithEvents PanelTemperatureIn As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpTemperatureIn As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolTemperatureInUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFlowTemperatureIn As System.Windows.Forms.Label
    Friend WithEvents txtBaseTemperatureIn As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedTemperatureIn As System.Windows.Forms.TextBox
    Friend WithEvents PanelExcessAir As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpExcessAir As System.Windows.Forms.PictureBox
    Friend WithEvents txtProposedExcessAir As System.Windows.Forms.TextBox
    Friend WithEvents lblProposedExcessAir As System.Windows.Forms.Label
    Friend WithEvents txtBaseExcessAir As System.Windows.Forms.TextBox
    Friend WithEvents lblBaseExcessAir As System.Windows.Forms.Label
    Friend WithEvents PanelTemperatureOut As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpTemperatureOut As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolTemperatureOutUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFlowTemperatureOut As System.Windows.Forms.Label
    Friend WithEvents txtBaseTemperatureOut As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedTemperatureOut As System.Windows.Forms.TextBox
    Friend WithEvents PanelFlueGasFinalTemperature As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFluegasFinalTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolFlueGasFinalTemperatureUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFluegasTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseFlueGasFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFlueGasFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXHeatingType As System.Windows.Forms.Label
    Friend WithEvents PanelAirHumidity As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpAirHumidity As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolRelativeHumidityUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXRelativeHumidity As System.Windows.Forms.Label
    Friend WithEvents txtBaseRelativeHumidity As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedRelativeHumidity As System.Windows.Forms.TextBox
    Friend WithEvents PanelFuelType As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuelType As System.Windows.Forms.PictureBox
    Friend WithEvents cmdProposedShowGeneralInfo As System.Windows.Forms.Button
    Friend WithEvents cmdBaseShowGeneralInfo As System.Windows.Forms.Button
    Friend WithEvents lblXFuelType As System.Windows.Forms.Label
    Friend WithEvents cboBaseFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents cboProposedFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents UcCollapsiblePanel1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelOperatingHours As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpOperatingHours As System.Windows.Forms.PictureBox

End Class
End Namespace
