Namespace Refrigeration
Partial Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm

    Friend WithEvents cmdHelpMotorEfficiency As PictureBox
    Friend WithEvents cmdHelpCaclulationMethodBasedOn As PictureBox
    Friend WithEvents cmdHelpCompressorCapacity As PictureBox
    Friend WithEvents cmdHelpOilCoolingType As PictureBox
    Friend WithEvents cmdHelpRefrigerantUsed As PictureBox
    Friend WithEvents cmdHelpCompressorType As PictureBox
    Friend WithEvents cmdHelpTemperatureAtCompressorInlet As PictureBox
    Friend WithEvents cmdHelpSaturatedEvaporatorTemperature As PictureBox
    Friend WithEvents cmdHelpEvaporatorPressure As PictureBox
    Friend WithEvents cmdHelpHeatIngress As PictureBox
    Friend WithEvents cmdHelpPressureDropInSuctionLine As PictureBox
    Friend WithEvents cmdHelpEvaporatorSuperheat As PictureBox
    Friend WithEvents cmdHelpSuctionPressure As PictureBox
    Friend WithEvents cmdHelpOilReturnTemperature As PictureBox
    Friend WithEvents cmdHelpCondenserSubcooling As PictureBox
    Friend WithEvents cmdHelpCompressorDischargeTemperature As PictureBox
    Friend WithEvents cmdHelpCompressorDischargePressure As PictureBox
    Friend WithEvents cmdHelpPressureDropInDischargeLine As PictureBox
    Friend WithEvents cmdHelpCondensingTemperature As PictureBox
    Friend WithEvents cmdHelpCondenserPressure As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents cmdBaseCalculAuto As BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdProposedCalculAuto As BaseFramework.CustomControl.GradientButton
    Friend WithEvents tbBaseEvaporatorPressure As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents tbBaseMotorSize As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmdHelpProposedBaseOnBaseCase As PictureBox
    Friend WithEvents cbProposedBasedOnBaseCase As CheckBox
    Friend WithEvents lbProposedCaseForTheSameRefrigerationSystem As Label
    Friend WithEvents PanelRefrigerationLoadReduction As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents UcCoolRefrigerationLoadReduction As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lbRefrigerationLoadReduction As Label
    Friend WithEvents tbProposedRefrigerationLoadReduction As TextBox
    Friend WithEvents tbProposedAverageLoadCalculated As TextBox
End Class
End Namespace
