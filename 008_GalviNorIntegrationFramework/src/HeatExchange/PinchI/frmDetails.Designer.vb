Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetails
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblColdFlowRate = New System.Windows.Forms.Label()
        Me.lblColdFinalTemperature = New System.Windows.Forms.Label()
        Me.lblColdInitialTemperature = New System.Windows.Forms.Label()
        Me.lblXColdStreamType = New System.Windows.Forms.Label()
        Me.lblXColdTemperatureIn = New System.Windows.Forms.Label()
        Me.lblXColdTemperatureOut = New System.Windows.Forms.Label()
        Me.lblXColdFlowRate = New System.Windows.Forms.Label()
        Me.lblXColdInitialTemperatureUnit = New System.Windows.Forms.Label()
        Me.lblXColdFinalTemperatureUnit = New System.Windows.Forms.Label()
        Me.lbFlowRateColdUnit = New System.Windows.Forms.Label()
        Me.lblColdStreamType = New System.Windows.Forms.Label()
        Me.lblHotFlowRate = New System.Windows.Forms.Label()
        Me.lblHotFinalTemperature = New System.Windows.Forms.Label()
        Me.lblHotInitialTemperature = New System.Windows.Forms.Label()
        Me.lblHotInitialTemperatureUnit = New System.Windows.Forms.Label()
        Me.lblHotFinalTemperatureUnit = New System.Windows.Forms.Label()
        Me.lbFlowRateHotUnit = New System.Windows.Forms.Label()
        Me.lblXHotStreamType = New System.Windows.Forms.Label()
        Me.lblXHotFlowRate = New System.Windows.Forms.Label()
        Me.lblXHotTemperatureIn = New System.Windows.Forms.Label()
        Me.lblXHotTemperatureOut = New System.Windows.Forms.Label()
        Me.lblHotStreamType = New System.Windows.Forms.Label()
        Me.lblXDutyUnit = New System.Windows.Forms.Label()
        Me.lblXDuty = New System.Windows.Forms.Label()
        Me.lblDuty = New System.Windows.Forms.Label()
        Me.PanelCold = New CustomPanelControl.CustomPanel()
        Me.lbColdStream = New System.Windows.Forms.Label()
        Me.PanelHot = New CustomPanelControl.CustomPanel()
        Me.lbHotStream = New System.Windows.Forms.Label()
        Me.cmdClose = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.PanelCold.SuspendLayout()
        Me.PanelHot.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblColdFlowRate
        '
        Me.lblColdFlowRate.AutoSize = True
        Me.lblColdFlowRate.Location = New System.Drawing.Point(164, 92)
        Me.lblColdFlowRate.Name = "lblColdFlowRate"
        Me.lblColdFlowRate.Size = New System.Drawing.Size(19, 13)
        Me.lblColdFlowRate.TabIndex = 111
        Me.lblColdFlowRate.Text = "10"
        '
        'lblColdFinalTemperature
        '
        Me.lblColdFinalTemperature.AutoSize = True
        Me.lblColdFinalTemperature.Location = New System.Drawing.Point(164, 70)
        Me.lblColdFinalTemperature.Name = "lblColdFinalTemperature"
        Me.lblColdFinalTemperature.Size = New System.Drawing.Size(19, 13)
        Me.lblColdFinalTemperature.TabIndex = 110
        Me.lblColdFinalTemperature.Text = "10"
        '
        'lblColdInitialTemperature
        '
        Me.lblColdInitialTemperature.AutoSize = True
        Me.lblColdInitialTemperature.Location = New System.Drawing.Point(164, 48)
        Me.lblColdInitialTemperature.Name = "lblColdInitialTemperature"
        Me.lblColdInitialTemperature.Size = New System.Drawing.Size(19, 13)
        Me.lblColdInitialTemperature.TabIndex = 109
        Me.lblColdInitialTemperature.Text = "10"
        '
        'lblXColdStreamType
        '
        Me.lblXColdStreamType.AutoSize = True
        Me.lblXColdStreamType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXColdStreamType.Location = New System.Drawing.Point(6, 26)
        Me.lblXColdStreamType.Name = "lblXColdStreamType"
        Me.lblXColdStreamType.Size = New System.Drawing.Size(67, 13)
        Me.lblXColdStreamType.TabIndex = 101
        Me.lblXColdStreamType.Text = "Stream Type"
        '
        'lblXColdTemperatureIn
        '
        Me.lblXColdTemperatureIn.AutoSize = True
        Me.lblXColdTemperatureIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXColdTemperatureIn.Location = New System.Drawing.Point(6, 48)
        Me.lblXColdTemperatureIn.Name = "lblXColdTemperatureIn"
        Me.lblXColdTemperatureIn.Size = New System.Drawing.Size(94, 13)
        Me.lblXColdTemperatureIn.TabIndex = 102
        Me.lblXColdTemperatureIn.Text = "Initial Temperature"
        '
        'lblXColdTemperatureOut
        '
        Me.lblXColdTemperatureOut.AutoSize = True
        Me.lblXColdTemperatureOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXColdTemperatureOut.Location = New System.Drawing.Point(6, 70)
        Me.lblXColdTemperatureOut.Name = "lblXColdTemperatureOut"
        Me.lblXColdTemperatureOut.Size = New System.Drawing.Size(88, 13)
        Me.lblXColdTemperatureOut.TabIndex = 103
        Me.lblXColdTemperatureOut.Text = "Final temperature"
        '
        'lblXColdFlowRate
        '
        Me.lblXColdFlowRate.AutoSize = True
        Me.lblXColdFlowRate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXColdFlowRate.Location = New System.Drawing.Point(6, 92)
        Me.lblXColdFlowRate.Name = "lblXColdFlowRate"
        Me.lblXColdFlowRate.Size = New System.Drawing.Size(55, 13)
        Me.lblXColdFlowRate.TabIndex = 104
        Me.lblXColdFlowRate.Text = "Flow Rate"
        '
        'lblXColdInitialTemperatureUnit
        '
        Me.lblXColdInitialTemperatureUnit.AutoSize = True
        Me.lblXColdInitialTemperatureUnit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXColdInitialTemperatureUnit.Location = New System.Drawing.Point(329, 48)
        Me.lblXColdInitialTemperatureUnit.Name = "lblXColdInitialTemperatureUnit"
        Me.lblXColdInitialTemperatureUnit.Size = New System.Drawing.Size(18, 13)
        Me.lblXColdInitialTemperatureUnit.TabIndex = 105
        Me.lblXColdInitialTemperatureUnit.Text = "°C"
        '
        'lblXColdFinalTemperatureUnit
        '
        Me.lblXColdFinalTemperatureUnit.AutoSize = True
        Me.lblXColdFinalTemperatureUnit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXColdFinalTemperatureUnit.Location = New System.Drawing.Point(329, 70)
        Me.lblXColdFinalTemperatureUnit.Name = "lblXColdFinalTemperatureUnit"
        Me.lblXColdFinalTemperatureUnit.Size = New System.Drawing.Size(18, 13)
        Me.lblXColdFinalTemperatureUnit.TabIndex = 106
        Me.lblXColdFinalTemperatureUnit.Text = "°C"
        '
        'lbFlowRateColdUnit
        '
        Me.lbFlowRateColdUnit.AutoSize = True
        Me.lbFlowRateColdUnit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbFlowRateColdUnit.Location = New System.Drawing.Point(317, 92)
        Me.lbFlowRateColdUnit.Name = "lbFlowRateColdUnit"
        Me.lbFlowRateColdUnit.Size = New System.Drawing.Size(30, 13)
        Me.lbFlowRateColdUnit.TabIndex = 107
        Me.lbFlowRateColdUnit.Text = "l/min"
        '
        'lblColdStreamType
        '
        Me.lblColdStreamType.Location = New System.Drawing.Point(108, 26)
        Me.lblColdStreamType.Name = "lblColdStreamType"
        Me.lblColdStreamType.Size = New System.Drawing.Size(239, 13)
        Me.lblColdStreamType.TabIndex = 108
        Me.lblColdStreamType.Text = "StreamType"
        Me.lblColdStreamType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblHotFlowRate
        '
        Me.lblHotFlowRate.AutoSize = True
        Me.lblHotFlowRate.Location = New System.Drawing.Point(164, 92)
        Me.lblHotFlowRate.Name = "lblHotFlowRate"
        Me.lblHotFlowRate.Size = New System.Drawing.Size(19, 13)
        Me.lblHotFlowRate.TabIndex = 104
        Me.lblHotFlowRate.Text = "10"
        '
        'lblHotFinalTemperature
        '
        Me.lblHotFinalTemperature.AutoSize = True
        Me.lblHotFinalTemperature.Location = New System.Drawing.Point(164, 70)
        Me.lblHotFinalTemperature.Name = "lblHotFinalTemperature"
        Me.lblHotFinalTemperature.Size = New System.Drawing.Size(19, 13)
        Me.lblHotFinalTemperature.TabIndex = 103
        Me.lblHotFinalTemperature.Text = "10"
        '
        'lblHotInitialTemperature
        '
        Me.lblHotInitialTemperature.AutoSize = True
        Me.lblHotInitialTemperature.Location = New System.Drawing.Point(164, 48)
        Me.lblHotInitialTemperature.Name = "lblHotInitialTemperature"
        Me.lblHotInitialTemperature.Size = New System.Drawing.Size(19, 13)
        Me.lblHotInitialTemperature.TabIndex = 102
        Me.lblHotInitialTemperature.Text = "10"
        '
        'lblHotInitialTemperatureUnit
        '
        Me.lblHotInitialTemperatureUnit.AutoSize = True
        Me.lblHotInitialTemperatureUnit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHotInitialTemperatureUnit.Location = New System.Drawing.Point(329, 48)
        Me.lblHotInitialTemperatureUnit.Name = "lblHotInitialTemperatureUnit"
        Me.lblHotInitialTemperatureUnit.Size = New System.Drawing.Size(18, 13)
        Me.lblHotInitialTemperatureUnit.TabIndex = 98
        Me.lblHotInitialTemperatureUnit.Text = "°C"
        '
        'lblHotFinalTemperatureUnit
        '
        Me.lblHotFinalTemperatureUnit.AutoSize = True
        Me.lblHotFinalTemperatureUnit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHotFinalTemperatureUnit.Location = New System.Drawing.Point(329, 70)
        Me.lblHotFinalTemperatureUnit.Name = "lblHotFinalTemperatureUnit"
        Me.lblHotFinalTemperatureUnit.Size = New System.Drawing.Size(18, 13)
        Me.lblHotFinalTemperatureUnit.TabIndex = 99
        Me.lblHotFinalTemperatureUnit.Text = "°C"
        '
        'lbFlowRateHotUnit
        '
        Me.lbFlowRateHotUnit.AutoSize = True
        Me.lbFlowRateHotUnit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbFlowRateHotUnit.Location = New System.Drawing.Point(317, 92)
        Me.lbFlowRateHotUnit.Name = "lbFlowRateHotUnit"
        Me.lbFlowRateHotUnit.Size = New System.Drawing.Size(30, 13)
        Me.lbFlowRateHotUnit.TabIndex = 100
        Me.lbFlowRateHotUnit.Text = "l/min"
        '
        'lblXHotStreamType
        '
        Me.lblXHotStreamType.AutoSize = True
        Me.lblXHotStreamType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHotStreamType.Location = New System.Drawing.Point(6, 26)
        Me.lblXHotStreamType.Name = "lblXHotStreamType"
        Me.lblXHotStreamType.Size = New System.Drawing.Size(67, 13)
        Me.lblXHotStreamType.TabIndex = 94
        Me.lblXHotStreamType.Text = "Stream Type"
        '
        'lblXHotFlowRate
        '
        Me.lblXHotFlowRate.AutoSize = True
        Me.lblXHotFlowRate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHotFlowRate.Location = New System.Drawing.Point(6, 92)
        Me.lblXHotFlowRate.Name = "lblXHotFlowRate"
        Me.lblXHotFlowRate.Size = New System.Drawing.Size(55, 13)
        Me.lblXHotFlowRate.TabIndex = 97
        Me.lblXHotFlowRate.Text = "Flow Rate"
        '
        'lblXHotTemperatureIn
        '
        Me.lblXHotTemperatureIn.AutoSize = True
        Me.lblXHotTemperatureIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHotTemperatureIn.Location = New System.Drawing.Point(6, 48)
        Me.lblXHotTemperatureIn.Name = "lblXHotTemperatureIn"
        Me.lblXHotTemperatureIn.Size = New System.Drawing.Size(94, 13)
        Me.lblXHotTemperatureIn.TabIndex = 95
        Me.lblXHotTemperatureIn.Text = "Initial Temperature"
        '
        'lblXHotTemperatureOut
        '
        Me.lblXHotTemperatureOut.AutoSize = True
        Me.lblXHotTemperatureOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHotTemperatureOut.Location = New System.Drawing.Point(6, 70)
        Me.lblXHotTemperatureOut.Name = "lblXHotTemperatureOut"
        Me.lblXHotTemperatureOut.Size = New System.Drawing.Size(92, 13)
        Me.lblXHotTemperatureOut.TabIndex = 96
        Me.lblXHotTemperatureOut.Text = "Final Temperature"
        '
        'lblHotStreamType
        '
        Me.lblHotStreamType.Location = New System.Drawing.Point(117, 26)
        Me.lblHotStreamType.Name = "lblHotStreamType"
        Me.lblHotStreamType.Size = New System.Drawing.Size(230, 13)
        Me.lblHotStreamType.TabIndex = 101
        Me.lblHotStreamType.Text = "StreamType"
        Me.lblHotStreamType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblXDutyUnit
        '
        Me.lblXDutyUnit.AutoSize = True
        Me.lblXDutyUnit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXDutyUnit.Location = New System.Drawing.Point(110, 254)
        Me.lblXDutyUnit.Name = "lblXDutyUnit"
        Me.lblXDutyUnit.Size = New System.Drawing.Size(24, 13)
        Me.lblXDutyUnit.TabIndex = 100
        Me.lblXDutyUnit.Text = "kW"
        '
        'lblXDuty
        '
        Me.lblXDuty.AutoSize = True
        Me.lblXDuty.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXDuty.Location = New System.Drawing.Point(18, 254)
        Me.lblXDuty.Name = "lblXDuty"
        Me.lblXDuty.Size = New System.Drawing.Size(29, 13)
        Me.lblXDuty.TabIndex = 99
        Me.lblXDuty.Text = "Duty"
        '
        'lblDuty
        '
        Me.lblDuty.AutoSize = True
        Me.lblDuty.Location = New System.Drawing.Point(62, 254)
        Me.lblDuty.Name = "lblDuty"
        Me.lblDuty.Size = New System.Drawing.Size(0, 13)
        Me.lblDuty.TabIndex = 105
        '
        'PanelCold
        '
        Me.PanelCold.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(91, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PanelCold.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PanelCold.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelCold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCold.Controls.Add(Me.lbColdStream)
        Me.PanelCold.Controls.Add(Me.lblColdFlowRate)
        Me.PanelCold.Controls.Add(Me.lblXColdStreamType)
        Me.PanelCold.Controls.Add(Me.lblColdFinalTemperature)
        Me.PanelCold.Controls.Add(Me.lblColdStreamType)
        Me.PanelCold.Controls.Add(Me.lblColdInitialTemperature)
        Me.PanelCold.Controls.Add(Me.lbFlowRateColdUnit)
        Me.PanelCold.Controls.Add(Me.lblXColdFinalTemperatureUnit)
        Me.PanelCold.Controls.Add(Me.lblXColdTemperatureIn)
        Me.PanelCold.Controls.Add(Me.lblXColdInitialTemperatureUnit)
        Me.PanelCold.Controls.Add(Me.lblXColdTemperatureOut)
        Me.PanelCold.Controls.Add(Me.lblXColdFlowRate)
        Me.PanelCold.Curvature = 10
        Me.PanelCold.GradientMode = CustomPanelControl.LinearGradientMode.Diagonal
        Me.PanelCold.Location = New System.Drawing.Point(12, 130)
        Me.PanelCold.Name = "PanelCold"
        Me.PanelCold.Size = New System.Drawing.Size(362, 112)
        Me.PanelCold.TabIndex = 787
        '
        'lbColdStream
        '
        Me.lbColdStream.AutoSize = True
        Me.lbColdStream.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbColdStream.ForeColor = System.Drawing.Color.White
        Me.lbColdStream.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbColdStream.Location = New System.Drawing.Point(3, 3)
        Me.lbColdStream.Name = "lbColdStream"
        Me.lbColdStream.Size = New System.Drawing.Size(73, 13)
        Me.lbColdStream.TabIndex = 112
        Me.lbColdStream.Text = "Cold stream"
        '
        'PanelHot
        '
        Me.PanelHot.BackColor = System.Drawing.Color.Red
        Me.PanelHot.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.PanelHot.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelHot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHot.Controls.Add(Me.lblHotFlowRate)
        Me.PanelHot.Controls.Add(Me.lbHotStream)
        Me.PanelHot.Controls.Add(Me.lblXHotStreamType)
        Me.PanelHot.Controls.Add(Me.lblHotFinalTemperature)
        Me.PanelHot.Controls.Add(Me.lbFlowRateHotUnit)
        Me.PanelHot.Controls.Add(Me.lblHotStreamType)
        Me.PanelHot.Controls.Add(Me.lblXHotFlowRate)
        Me.PanelHot.Controls.Add(Me.lblHotInitialTemperature)
        Me.PanelHot.Controls.Add(Me.lblHotFinalTemperatureUnit)
        Me.PanelHot.Controls.Add(Me.lblXHotTemperatureOut)
        Me.PanelHot.Controls.Add(Me.lblXHotTemperatureIn)
        Me.PanelHot.Controls.Add(Me.lblHotInitialTemperatureUnit)
        Me.PanelHot.Curvature = 10
        Me.PanelHot.GradientMode = CustomPanelControl.LinearGradientMode.Diagonal
        Me.PanelHot.Location = New System.Drawing.Point(12, 12)
        Me.PanelHot.Name = "PanelHot"
        Me.PanelHot.Size = New System.Drawing.Size(362, 112)
        Me.PanelHot.TabIndex = 788
        '
        'lbHotStream
        '
        Me.lbHotStream.AutoSize = True
        Me.lbHotStream.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHotStream.ForeColor = System.Drawing.Color.White
        Me.lbHotStream.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbHotStream.Location = New System.Drawing.Point(3, 3)
        Me.lbHotStream.Name = "lbHotStream"
        Me.lbHotStream.Size = New System.Drawing.Size(68, 13)
        Me.lbHotStream.TabIndex = 112
        Me.lbHotStream.Text = "Hot stream"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Location = New System.Drawing.Point(293, 282)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(81, 21)
        Me.cmdClose.TabIndex = 106
        Me.cmdClose.Text = "Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'frmDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(386, 315)
        Me.Controls.Add(Me.PanelHot)
        Me.Controls.Add(Me.PanelCold)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblXDuty)
        Me.Controls.Add(Me.lblDuty)
        Me.Controls.Add(Me.lblXDutyUnit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDetails"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Exchanger details"
        Me.PanelCold.ResumeLayout(False)
        Me.PanelCold.PerformLayout()
        Me.PanelHot.ResumeLayout(False)
        Me.PanelHot.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblXColdStreamType As System.Windows.Forms.Label
    Friend WithEvents lblXColdTemperatureIn As System.Windows.Forms.Label
    Friend WithEvents lblXColdTemperatureOut As System.Windows.Forms.Label
    Friend WithEvents lblXColdFlowRate As System.Windows.Forms.Label
    Friend WithEvents lblXColdInitialTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents lblXColdFinalTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents lbFlowRateColdUnit As System.Windows.Forms.Label
    Friend WithEvents lblHotInitialTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents lblHotFinalTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents lbFlowRateHotUnit As System.Windows.Forms.Label
    Friend WithEvents lblXHotStreamType As System.Windows.Forms.Label
    Friend WithEvents lblXHotFlowRate As System.Windows.Forms.Label
    Friend WithEvents lblXHotTemperatureIn As System.Windows.Forms.Label
    Friend WithEvents lblXHotTemperatureOut As System.Windows.Forms.Label
    Friend WithEvents lblXDutyUnit As System.Windows.Forms.Label
    Friend WithEvents lblXDuty As System.Windows.Forms.Label
    Friend WithEvents lblColdFlowRate As System.Windows.Forms.Label
    Friend WithEvents lblColdFinalTemperature As System.Windows.Forms.Label
    Friend WithEvents lblColdInitialTemperature As System.Windows.Forms.Label
    Friend WithEvents lblColdStreamType As System.Windows.Forms.Label
    Friend WithEvents lblHotFlowRate As System.Windows.Forms.Label
    Friend WithEvents lblHotFinalTemperature As System.Windows.Forms.Label
    Friend WithEvents lblHotInitialTemperature As System.Windows.Forms.Label
    Friend WithEvents lblHotStreamType As System.Windows.Forms.Label
    Friend WithEvents lblDuty As System.Windows.Forms.Label
    Friend WithEvents cmdClose As BaseFramework.CustomControl.GradientButton
    Friend WithEvents PanelCold As CustomPanelControl.CustomPanel
    Friend WithEvents lbColdStream As System.Windows.Forms.Label
    Friend WithEvents PanelHot As CustomPanelControl.CustomPanel
    Friend WithEvents lbHotStream As System.Windows.Forms.Label

End Class
End Namespace
