Namespace Boiler_Room.BoilerCombustion_System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCombustionAir
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlpCombustionAir = New System.Windows.Forms.TableLayoutPanel()
        Me.lblXBase = New System.Windows.Forms.Label()
        Me.lblXProposed = New System.Windows.Forms.Label()
        Me.lblXUnit = New System.Windows.Forms.Label()
        Me.lblXOtherHeatRecovery = New System.Windows.Forms.Label()
        Me.chkBaseOtherHeatRecovery = New System.Windows.Forms.CheckBox()
        Me.chkProposedOtherHeatRecovery = New System.Windows.Forms.CheckBox()
        Me.lblXOtherHeatRecoveryFinalTemperature = New System.Windows.Forms.Label()
        Me.txtBaseOtherHeatRecoveryFinalTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedOtherHeatRecoveryFinalTemperature = New System.Windows.Forms.TextBox()
        Me.lblOtherHeatRecoveryFinalTemperatureUnit = New System.Windows.Forms.Label()
        Me.lblXSteamPreheating = New System.Windows.Forms.Label()
        Me.chkBaseSteamPreheating = New System.Windows.Forms.CheckBox()
        Me.chkProposedSteamPreheating = New System.Windows.Forms.CheckBox()
        Me.lblXSteamPreheatingFinalTemperature = New System.Windows.Forms.Label()
        Me.txtBaseSteamPreheatingFinalTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedSteamPreheatingFinalTemperature = New System.Windows.Forms.TextBox()
        Me.lblSteamPreheatingFinalTemperatureUnit = New System.Windows.Forms.Label()
        Me.lblXSteamPreheatingFlowrate = New System.Windows.Forms.Label()
        Me.lblBaseSteamPreheatingFlowrate = New System.Windows.Forms.Label()
        Me.lblProposedSteamPreheatingFlowrate = New System.Windows.Forms.Label()
        Me.lblSteamPreheatingFlowrateUnit = New System.Windows.Forms.Label()
        Me.lblXEconomizerPreheating = New System.Windows.Forms.Label()
        Me.chkBaseEconomizerPreheating = New System.Windows.Forms.CheckBox()
        Me.chkProposedEconomizerPreheating = New System.Windows.Forms.CheckBox()
        Me.lblXEconomizerAirFinalTemperature = New System.Windows.Forms.Label()
        Me.txtBaseEconomizerAirFinalTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedEconomizerAirFinalTemperature = New System.Windows.Forms.TextBox()
        Me.lblEconomizerAirFinalTemperatureUnit = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tlpCombustionAir.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpCombustionAir
        '
        Me.tlpCombustionAir.ColumnCount = 4
        Me.tlpCombustionAir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 220.0!))
        Me.tlpCombustionAir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpCombustionAir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpCombustionAir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpCombustionAir.Controls.Add(Me.lblXBase, 1, 0)
        Me.tlpCombustionAir.Controls.Add(Me.lblXProposed, 2, 0)
        Me.tlpCombustionAir.Controls.Add(Me.lblXUnit, 3, 0)
        Me.tlpCombustionAir.Controls.Add(Me.lblXOtherHeatRecovery, 0, 1)
        Me.tlpCombustionAir.Controls.Add(Me.chkBaseOtherHeatRecovery, 1, 1)
        Me.tlpCombustionAir.Controls.Add(Me.chkProposedOtherHeatRecovery, 2, 1)
        Me.tlpCombustionAir.Controls.Add(Me.lblXOtherHeatRecoveryFinalTemperature, 0, 2)
        Me.tlpCombustionAir.Controls.Add(Me.txtBaseOtherHeatRecoveryFinalTemperature, 1, 2)
        Me.tlpCombustionAir.Controls.Add(Me.txtProposedOtherHeatRecoveryFinalTemperature, 2, 2)
        Me.tlpCombustionAir.Controls.Add(Me.lblOtherHeatRecoveryFinalTemperatureUnit, 3, 2)
        Me.tlpCombustionAir.Controls.Add(Me.lblXSteamPreheating, 0, 3)
        Me.tlpCombustionAir.Controls.Add(Me.chkBaseSteamPreheating, 1, 3)
        Me.tlpCombustionAir.Controls.Add(Me.chkProposedSteamPreheating, 2, 3)
        Me.tlpCombustionAir.Controls.Add(Me.lblXSteamPreheatingFinalTemperature, 0, 4)
        Me.tlpCombustionAir.Controls.Add(Me.txtBaseSteamPreheatingFinalTemperature, 1, 4)
        Me.tlpCombustionAir.Controls.Add(Me.txtProposedSteamPreheatingFinalTemperature, 2, 4)
        Me.tlpCombustionAir.Controls.Add(Me.lblSteamPreheatingFinalTemperatureUnit, 3, 4)
        Me.tlpCombustionAir.Controls.Add(Me.lblXSteamPreheatingFlowrate, 0, 5)
        Me.tlpCombustionAir.Controls.Add(Me.lblBaseSteamPreheatingFlowrate, 1, 5)
        Me.tlpCombustionAir.Controls.Add(Me.lblProposedSteamPreheatingFlowrate, 2, 5)
        Me.tlpCombustionAir.Controls.Add(Me.lblSteamPreheatingFlowrateUnit, 3, 5)
        Me.tlpCombustionAir.Controls.Add(Me.lblXEconomizerPreheating, 0, 6)
        Me.tlpCombustionAir.Controls.Add(Me.chkBaseEconomizerPreheating, 1, 6)
        Me.tlpCombustionAir.Controls.Add(Me.chkProposedEconomizerPreheating, 2, 6)
        Me.tlpCombustionAir.Controls.Add(Me.lblXEconomizerAirFinalTemperature, 0, 7)
        Me.tlpCombustionAir.Controls.Add(Me.txtBaseEconomizerAirFinalTemperature, 1, 7)
        Me.tlpCombustionAir.Controls.Add(Me.txtProposedEconomizerAirFinalTemperature, 2, 7)
        Me.tlpCombustionAir.Controls.Add(Me.lblEconomizerAirFinalTemperatureUnit, 3, 7)
        Me.tlpCombustionAir.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpCombustionAir.Location = New System.Drawing.Point(0, 0)
        Me.tlpCombustionAir.Name = "tlpCombustionAir"
        Me.tlpCombustionAir.RowCount = 8
        Me.tlpCombustionAir.Size = New System.Drawing.Size(484, 216)
        Me.tlpCombustionAir.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(316, 226)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(397, 226)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        '
        'frmCombustionAir
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 261)
        Me.Controls.Add(Me.tlpCombustionAir)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCombustionAir"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.tlpCombustionAir.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpCombustionAir As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblXBase As System.Windows.Forms.Label
    Friend WithEvents lblXProposed As System.Windows.Forms.Label
    Friend WithEvents lblXUnit As System.Windows.Forms.Label
    Friend WithEvents lblXOtherHeatRecovery As System.Windows.Forms.Label
    Friend WithEvents chkBaseOtherHeatRecovery As System.Windows.Forms.CheckBox
    Friend WithEvents chkProposedOtherHeatRecovery As System.Windows.Forms.CheckBox
    Friend WithEvents lblXOtherHeatRecoveryFinalTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseOtherHeatRecoveryFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOtherHeatRecoveryFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblOtherHeatRecoveryFinalTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents lblXSteamPreheating As System.Windows.Forms.Label
    Friend WithEvents chkBaseSteamPreheating As System.Windows.Forms.CheckBox
    Friend WithEvents chkProposedSteamPreheating As System.Windows.Forms.CheckBox
    Friend WithEvents lblXSteamPreheatingFinalTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseSteamPreheatingFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedSteamPreheatingFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblSteamPreheatingFinalTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents lblXSteamPreheatingFlowrate As System.Windows.Forms.Label
    Friend WithEvents lblBaseSteamPreheatingFlowrate As System.Windows.Forms.Label
    Friend WithEvents lblProposedSteamPreheatingFlowrate As System.Windows.Forms.Label
    Friend WithEvents lblSteamPreheatingFlowrateUnit As System.Windows.Forms.Label
    Friend WithEvents lblXEconomizerPreheating As System.Windows.Forms.Label
    Friend WithEvents chkBaseEconomizerPreheating As System.Windows.Forms.CheckBox
    Friend WithEvents chkProposedEconomizerPreheating As System.Windows.Forms.CheckBox
    Friend WithEvents lblXEconomizerAirFinalTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseEconomizerAirFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedEconomizerAirFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblEconomizerAirFinalTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
End Namespace
