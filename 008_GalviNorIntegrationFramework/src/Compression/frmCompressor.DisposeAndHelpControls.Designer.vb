Namespace Compression
    Partial Class frmCompressor
        Inherits GalviNor.Integration.Framework.BaseFramework.View.AEquipmentForm

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
            If disposing Then
                'Cleanup
                mobjCompressionController = Nothing
                dg = Nothing
                mobjHighlightManager = Nothing
                mobjModelBase = Nothing
                mobjBaseEquip = Nothing
                mobjModelProposed = Nothing
                mobjProposedEquip = Nothing
            End If
        End Sub

        Friend WithEvents cmdHelpPressureDropInIntercoolers As System.Windows.Forms.PictureBox
        Friend WithEvents cmdHelpOilReturnTemperature As System.Windows.Forms.PictureBox
        Friend WithEvents cmdHelpPressureDropInInletFilter As System.Windows.Forms.PictureBox
        Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
        Friend WithEvents panelUnregulatedGasUsageReduction As System.Windows.Forms.Panel
        Friend WithEvents cmdHelpUnregulatedAirGasUsageReduction As System.Windows.Forms.PictureBox
        Friend WithEvents UcCoolUnregulatedAirGasUsageReduction As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Friend WithEvents Label14 As System.Windows.Forms.Label
        Friend WithEvents tbProposedUnregulatedGasUsageReduction As System.Windows.Forms.TextBox
        Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents LineFullLoadAirDelivery As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
        Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
        Friend WithEvents UcCoolCombobox2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    End Class
End Namespace
