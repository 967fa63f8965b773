Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHeatExchangerExtraction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHeatExchangerExtraction))
        Dim DeltaTemperature2 As GalviNor.Units.DeltaTemperature = New GalviNor.Units.DeltaTemperature()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.panelHeatExchangers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.ExchangerGrid = New GalviNor.Integration.Framework.HeatExchange.PinchI.ExchangerGrid()
        Me.panelStreams = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.chkUnmatchedCompressedAir = New System.Windows.Forms.CheckBox()
        Me.cmdGroup = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.UnmatchedStreamGrid = New GalviNor.Integration.Framework.HeatExchange.PinchI.StreamGrid()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdCancel = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdOK = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.panelHeatExchangers.SuspendLayout()
        Me.panelStreams.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.panelHeatExchangers)
        Me.FlowLayoutPanel1.Controls.Add(Me.panelStreams)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(897, 613)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'panelHeatExchangers
        '
        Me.panelHeatExchangers.BackColor = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.BackColor2 = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.panelHeatExchangers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelHeatExchangers.Controls.Add(Me.ExchangerGrid)
        Me.panelHeatExchangers.Curvature = 10
        Me.panelHeatExchangers.CurveMode = CustomPanelControl.CornerCurveMode.TopLeftBottomRight
        Me.panelHeatExchangers.GradientMode = CustomPanelControl.LinearGradientMode.BackwardDiagonal
        Me.panelHeatExchangers.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.panelHeatExchangers.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.HeaderCol1 = ""
        Me.panelHeatExchangers.HeaderCol2 = ""
        Me.panelHeatExchangers.HeaderCol3 = ""
        Me.panelHeatExchangers.HeaderCol4 = ""
        Me.panelHeatExchangers.HeaderForeColor = System.Drawing.Color.White
        Me.panelHeatExchangers.HeaderHeight = 20
        Me.panelHeatExchangers.HeaderIcon = My.Resources.ImagesEquipment.stream_16x16px
        Me.panelHeatExchangers.HeaderTitle = "Heat Exchangers"
        Me.panelHeatExchangers.IsCollapisble = True
        Me.panelHeatExchangers.IsExpanded = True
        Me.panelHeatExchangers.Location = New System.Drawing.Point(3, 3)
        Me.panelHeatExchangers.MarginCol1 = 343
        Me.panelHeatExchangers.MarginCol2 = 472
        Me.panelHeatExchangers.MarginCol3 = 621
        Me.panelHeatExchangers.MarginCol4 = 700
        Me.panelHeatExchangers.MarginTitle = 24
        Me.panelHeatExchangers.Name = "panelHeatExchangers"
        Me.panelHeatExchangers.ShowHelp = False
        Me.panelHeatExchangers.ShowMaximize = False
        Me.panelHeatExchangers.Size = New System.Drawing.Size(891, 281)
        Me.panelHeatExchangers.TabIndex = 0
        '
        'ExchangerGrid
        '
        Me.ExchangerGrid.AllStreams = CType(resources.GetObject("ExchangerGrid.AllStreams"), System.Collections.Generic.List(Of String))
        Me.ExchangerGrid.BackColor = System.Drawing.Color.Transparent
        DeltaTemperature2.CurrentUnitDenotation = "Celsius"
        DeltaTemperature2.Value = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.ExchangerGrid.DTMin = DeltaTemperature2
        Me.ExchangerGrid.FilterMode = GalviNor.Integration.Framework.BaseFramework.Parser.enumStreamDiagnosisFilter.All
        Me.ExchangerGrid.HeatExchangers = CType(resources.GetObject("ExchangerGrid.HeatExchangers"), System.Collections.Generic.List(Of String))
        Me.ExchangerGrid.Location = New System.Drawing.Point(2, 21)
        Me.ExchangerGrid.MinimumSize = New System.Drawing.Size(360, 180)
        Me.ExchangerGrid.Mode = GalviNor.Integration.Framework.HeatExchange.PinchI.enumExchangerGridMode.Extraction
        Me.ExchangerGrid.Name = "ExchangerGrid"
        Me.ExchangerGrid.Size = New System.Drawing.Size(886, 256)
        Me.ExchangerGrid.TabIndex = 0
        '
        'panelStreams
        '
        Me.panelStreams.BackColor = System.Drawing.SystemColors.Control
        Me.panelStreams.BackColor2 = System.Drawing.SystemColors.Control
        Me.panelStreams.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.panelStreams.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelStreams.Controls.Add(Me.chkUnmatchedCompressedAir)
        Me.panelStreams.Controls.Add(Me.cmdGroup)
        Me.panelStreams.Controls.Add(Me.UnmatchedStreamGrid)
        Me.panelStreams.Curvature = 10
        Me.panelStreams.CurveMode = CustomPanelControl.CornerCurveMode.TopLeftBottomRight
        Me.panelStreams.GradientMode = CustomPanelControl.LinearGradientMode.BackwardDiagonal
        Me.panelStreams.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.panelStreams.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.panelStreams.HeaderCol1 = ""
        Me.panelStreams.HeaderCol2 = ""
        Me.panelStreams.HeaderCol3 = ""
        Me.panelStreams.HeaderCol4 = ""
        Me.panelStreams.HeaderForeColor = System.Drawing.Color.White
        Me.panelStreams.HeaderHeight = 20
        Me.panelStreams.HeaderIcon = My.Resources.ImagesEquipment.stream_16x16px
        Me.panelStreams.HeaderTitle = "Unmatched Streams"
        Me.panelStreams.IsCollapisble = True
        Me.panelStreams.IsExpanded = True
        Me.panelStreams.Location = New System.Drawing.Point(3, 290)
        Me.panelStreams.MarginCol1 = 343
        Me.panelStreams.MarginCol2 = 472
        Me.panelStreams.MarginCol3 = 621
        Me.panelStreams.MarginCol4 = 700
        Me.panelStreams.MarginTitle = 24
        Me.panelStreams.Name = "panelStreams"
        Me.panelStreams.ShowHelp = False
        Me.panelStreams.ShowMaximize = False
        Me.panelStreams.Size = New System.Drawing.Size(891, 281)
        Me.panelStreams.TabIndex = 1
        '
        'chkUnmatchedCompressedAir
        '
        Me.chkUnmatchedCompressedAir.AutoSize = True
        Me.chkUnmatchedCompressedAir.Checked = True
        Me.chkUnmatchedCompressedAir.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUnmatchedCompressedAir.Location = New System.Drawing.Point(250, 29)
        Me.chkUnmatchedCompressedAir.Name = "chkUnmatchedCompressedAir"
        Me.chkUnmatchedCompressedAir.Size = New System.Drawing.Size(217, 17)
        Me.chkUnmatchedCompressedAir.TabIndex = 1
        Me.chkUnmatchedCompressedAir.Text = "Compressed air unmatched stream direct"
        Me.chkUnmatchedCompressedAir.UseVisualStyleBackColor = True
        Me.chkUnmatchedCompressedAir.Visible = False
        '
        'cmdGroup
        '
        Me.cmdGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGroup.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdGroup.ForeColor = System.Drawing.Color.Black
        Me.cmdGroup.Location = New System.Drawing.Point(12, 26)
        Me.cmdGroup.Name = "cmdGroup"
        Me.cmdGroup.Size = New System.Drawing.Size(222, 21)
        Me.cmdGroup.TabIndex = 111
        Me.cmdGroup.Text = "Group unmatched streams"
        Me.cmdGroup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'UnmatchedStreamGrid
        '
        Me.UnmatchedStreamGrid.AllStreams = CType(resources.GetObject("UnmatchedStreamGrid.AllStreams"), System.Collections.Generic.List(Of String))
        Me.UnmatchedStreamGrid.BackColor = System.Drawing.Color.Transparent
        Me.UnmatchedStreamGrid.ColdStreamCount = 0
        Me.UnmatchedStreamGrid.HeatExchangers = CType(resources.GetObject("UnmatchedStreamGrid.HeatExchangers"), System.Collections.Generic.List(Of String))
        Me.UnmatchedStreamGrid.HotStreamCount = 0
        Me.UnmatchedStreamGrid.Location = New System.Drawing.Point(10, 26)
        Me.UnmatchedStreamGrid.Mode = GalviNor.Integration.Framework.HeatExchange.PinchI.enumStreamGridMode.ExtractionMode
        Me.UnmatchedStreamGrid.Name = "UnmatchedStreamGrid"
        Me.UnmatchedStreamGrid.Size = New System.Drawing.Size(878, 252)
        Me.UnmatchedStreamGrid.TabIndex = 2
        Me.UnmatchedStreamGrid.UnselectedStreamCount = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdCancel)
        Me.Panel2.Controls.Add(Me.cmdOK)
        Me.Panel2.Location = New System.Drawing.Point(3, 577)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(888, 33)
        Me.Panel2.TabIndex = 2
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.Black
        Me.cmdCancel.Location = New System.Drawing.Point(777, 0)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 30)
        Me.cmdCancel.TabIndex = 110
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.Location = New System.Drawing.Point(663, 0)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 30)
        Me.cmdOK.TabIndex = 109
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'frmHeatExchangerExtraction
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(962, 668)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(825, 648)
        Me.Name = "frmHeatExchangerExtraction"
        Me.ShowIcon = False
        Me.Text = "Heat exchangers extraction"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.panelHeatExchangers.ResumeLayout(False)
        Me.panelStreams.ResumeLayout(False)
        Me.panelStreams.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ExchangerGrid As ExchangerGrid
    Friend WithEvents UnmatchedStreamGrid As StreamGrid
    Friend WithEvents chkUnmatchedCompressedAir As CheckBox
    Friend WithEvents panelHeatExchangers As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents panelStreams As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmdCancel As BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdOK As BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdGroup As BaseFramework.CustomControl.GradientButton
End Class
End Namespace
