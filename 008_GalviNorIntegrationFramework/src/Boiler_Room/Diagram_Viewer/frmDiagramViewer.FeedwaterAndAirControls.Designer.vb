Namespace Boiler_Room.Diagram_Viewer
Partial Class frmDiagramViewer
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblXFeedwaterName As System.Windows.Forms.Label
    Friend WithEvents ucCoolDeaeratorOperatingPressureUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents PanelCondensateReturnTemperature As System.Windows.Forms.Panel
    Friend WithEvents ucCoolCondensateReturnTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdHelpCondensateReturnTemp As System.Windows.Forms.PictureBox
    Friend WithEvents lblXCondensateTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseCondensateTemperature As System.Windows.Forms.TextBox
    Friend WithEvents PanelMakeupWaterInitialTemperature As System.Windows.Forms.Panel
    Friend WithEvents ucCoolMakeupWaterInitialTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdHelpMakeupWaterInitialTemp As System.Windows.Forms.PictureBox
    Friend WithEvents lblXTemperatureBoilerroomInlet As System.Windows.Forms.Label
    Friend WithEvents txtBaseMakeUpWaterInitialTemp As System.Windows.Forms.TextBox
    Friend WithEvents PanelPercentageOfMakeupWater As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpPercentageOfMakeupWater As System.Windows.Forms.PictureBox
    Friend WithEvents lblXFlashCondenserPercent As System.Windows.Forms.Label
    Friend WithEvents txtBaseMakeupPercent As System.Windows.Forms.TextBox
    Friend WithEvents PanelViewHeatRecoverySequence As System.Windows.Forms.Panel
    Friend WithEvents lblXFeedwaterPreheatingSequence As System.Windows.Forms.Label
    Friend WithEvents cmdHelpViewHeatRecoverySequence As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBaseHeatRecoverySequence As System.Windows.Forms.Button
    Friend WithEvents ucCoolPercentageMakeup As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents PanelBlowdownRate As System.Windows.Forms.Panel
    Friend WithEvents ucCoolBlowdownRateUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdHelpBlowdownRate As System.Windows.Forms.PictureBox
    Friend WithEvents lblXBlowdown As System.Windows.Forms.Label
    Friend WithEvents txtBaseBlowdownPercent As System.Windows.Forms.TextBox
    Friend WithEvents PanelCombustionAirInitialTemperature As System.Windows.Forms.Panel
    Friend WithEvents ucCoolCombustionAirInitialTemperatureUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdHelpCombustionAirInitialTemp As System.Windows.Forms.PictureBox
    Friend WithEvents lblXAirInitialTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseCombustionAirInitialTemperature As System.Windows.Forms.TextBox
    Friend WithEvents PanelRelativeHumidityAtInitialTemperature As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpRelativeHumidityAtInitialTemp As System.Windows.Forms.PictureBox
    Friend WithEvents lblXRelativeHumidity As System.Windows.Forms.Label
    Friend WithEvents txtBaseCombustionAirHumidity As System.Windows.Forms.TextBox
    Friend WithEvents PanelAirPreheatingSequence As System.Windows.Forms.Panel
    Friend WithEvents lblXAirPreheatingSequence As System.Windows.Forms.Label
    Friend WithEvents cmdHelpAirPreheatingSequence As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBaseShowCombustionAirPreheating As System.Windows.Forms.Button
    Friend WithEvents ucCoolCombustionAirHumidityUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblBaseSteamTemperature As System.Windows.Forms.TextBox
    Friend WithEvents UcCollapsiblePanel4 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCollapsiblePanel1 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCollapsiblePanel2 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCollapsiblePanel3 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCollapsiblePanel5 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCollapsiblePanel6 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCollapsiblePanel7 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCollapsiblePanel8 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents LblBoilerName As System.Windows.Forms.TextBox
    Friend WithEvents LblDeaeratorName As System.Windows.Forms.TextBox
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents PanelRadioBase As System.Windows.Forms.Panel
    Friend WithEvents radioBaseTemperature As System.Windows.Forms.RadioButton
    Friend WithEvents radioBasePressure As System.Windows.Forms.RadioButton
    Friend WithEvents PanelFlueGasTemperatureBeforeAirHeater As System.Windows.Forms.Panel
    Friend WithEvents ucCoolFlueGasTemperatureBeforeAirHeaterUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdHelpFlueGasTempBeforeAirHeater As System.Windows.Forms.PictureBox
    Friend WithEvents lblXFlueGasTemperatureBeforeAirHeater As System.Windows.Forms.Label
    Friend WithEvents txtBaseFlueGasTemperatureBeforeAirHeater As System.Windows.Forms.TextBox
    Friend WithEvents PanelTemperatureBeforeFeedwaterEconomizer As System.Windows.Forms.Panel
    Friend WithEvents ucCoolFlueGasTemperatureBeforeFeedwaterUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdHelpTempBeforeFeedwaterEconomizer As System.Windows.Forms.PictureBox
    Friend WithEvents lblXFluegasTemperatureBefore As System.Windows.Forms.Label
    Friend WithEvents txtBaseFlueGasTemperatureBeforeFeedwater As System.Windows.Forms.TextBox
    Friend WithEvents PanelEcomonizerForFeedwaterPreheating As System.Windows.Forms.Panel

End Class

End Namespace
