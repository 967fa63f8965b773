Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHeatExchangerDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHeatExchangerDetails))
        Me.tbEfficiency = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lbColdTout = New System.Windows.Forms.Label()
        Me.lbColdTin = New System.Windows.Forms.Label()
        Me.lbHotTout = New System.Windows.Forms.Label()
        Me.lbHotTin = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tbDuty = New System.Windows.Forms.TextBox()
        Me.tbLMTD = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.PanelCold = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.lbColdState = New System.Windows.Forms.Label()
        Me.cboColdState = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.tbColdFlowRate = New System.Windows.Forms.TextBox()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.tbColdFinalTemperature = New System.Windows.Forms.TextBox()
        Me.tbColdCp = New System.Windows.Forms.TextBox()
        Me.tbColdName = New System.Windows.Forms.TextBox()
        Me.cboColdFluidType = New System.Windows.Forms.ComboBox()
        Me.cboColdFluid = New System.Windows.Forms.ComboBox()
        Me.tbColdInitialTemperature = New System.Windows.Forms.TextBox()
        Me.PanelHot = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.lbHotState = New System.Windows.Forms.Label()
        Me.cboHotState = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmdHotCpUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHotSteamPressureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbHotCpCaption = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.tbHotFlowRate = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.lbHotSteamPressureCaption = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tbHotFinalTemperature = New System.Windows.Forms.TextBox()
        Me.tbHotName = New System.Windows.Forms.TextBox()
        Me.cboHotFluidType = New System.Windows.Forms.ComboBox()
        Me.tbHotInitialTemperature = New System.Windows.Forms.TextBox()
        Me.cboHotFluid = New System.Windows.Forms.ComboBox()
        Me.tbHotSteamPressure = New System.Windows.Forms.TextBox()
        Me.tbHotCp = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.cboInconnue3 = New System.Windows.Forms.ComboBox()
        Me.lbUnknown3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboInconnue1 = New System.Windows.Forms.ComboBox()
        Me.lbUnknown1 = New System.Windows.Forms.Label()
        Me.cboInconnue2 = New System.Windows.Forms.ComboBox()
        Me.lbUnknown2 = New System.Windows.Forms.Label()
        Me.cboCalculationMethod = New System.Windows.Forms.ComboBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCold.SuspendLayout()
        Me.PanelHot.SuspendLayout()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbEfficiency
        '
        Me.tbEfficiency.Location = New System.Drawing.Point(442, 284)
        Me.tbEfficiency.Name = "tbEfficiency"
        Me.tbEfficiency.Size = New System.Drawing.Size(80, 20)
        Me.tbEfficiency.TabIndex = 5
        Me.tbEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(310, 288)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 13)
        Me.Label12.TabIndex = 851
        Me.Label12.Text = "Efficiency"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(384, 284)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(52, 21)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "%"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lbColdTout
        '
        Me.lbColdTout.AutoSize = True
        Me.lbColdTout.BackColor = System.Drawing.Color.Transparent
        Me.lbColdTout.Location = New System.Drawing.Point(480, 94)
        Me.lbColdTout.Name = "lbColdTout"
        Me.lbColdTout.Size = New System.Drawing.Size(42, 13)
        Me.lbColdTout.TabIndex = 850
        Me.lbColdTout.Text = "54.9 °C"
        '
        'lbColdTin
        '
        Me.lbColdTin.AutoSize = True
        Me.lbColdTin.BackColor = System.Drawing.Color.Transparent
        Me.lbColdTin.Location = New System.Drawing.Point(480, 209)
        Me.lbColdTin.Name = "lbColdTin"
        Me.lbColdTin.Size = New System.Drawing.Size(42, 13)
        Me.lbColdTin.TabIndex = 849
        Me.lbColdTin.Text = "35.2 °C"
        '
        'lbHotTout
        '
        Me.lbHotTout.AutoSize = True
        Me.lbHotTout.BackColor = System.Drawing.Color.Transparent
        Me.lbHotTout.Location = New System.Drawing.Point(323, 209)
        Me.lbHotTout.Name = "lbHotTout"
        Me.lbHotTout.Size = New System.Drawing.Size(42, 13)
        Me.lbHotTout.TabIndex = 848
        Me.lbHotTout.Text = "17.1 °C"
        '
        'lbHotTin
        '
        Me.lbHotTin.AutoSize = True
        Me.lbHotTin.BackColor = System.Drawing.Color.Transparent
        Me.lbHotTin.Location = New System.Drawing.Point(323, 93)
        Me.lbHotTin.Name = "lbHotTin"
        Me.lbHotTin.Size = New System.Drawing.Size(42, 13)
        Me.lbHotTin.TabIndex = 847
        Me.lbHotTin.Text = "35.2 °C"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(303, 84)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(243, 168)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 846
        Me.PictureBox1.TabStop = False
        '
        'tbDuty
        '
        Me.tbDuty.Location = New System.Drawing.Point(442, 258)
        Me.tbDuty.Name = "tbDuty"
        Me.tbDuty.Size = New System.Drawing.Size(80, 20)
        Me.tbDuty.TabIndex = 3
        Me.tbDuty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbLMTD
        '
        Me.tbLMTD.Location = New System.Drawing.Point(442, 310)
        Me.tbLMTD.Name = "tbLMTD"
        Me.tbLMTD.ReadOnly = True
        Me.tbLMTD.Size = New System.Drawing.Size(80, 20)
        Me.tbLMTD.TabIndex = 7
        Me.tbLMTD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(310, 262)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 841
        Me.Label4.Text = "Duty"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(310, 314)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 840
        Me.Label3.Text = "LMTD"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(384, 258)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 21)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "kW"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(384, 309)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(52, 21)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "°C"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(692, 389)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 24)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(774, 389)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 24)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'PanelCold
        '
        Me.PanelCold.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCold.Controls.Add(Me.lbColdState)
        Me.PanelCold.Controls.Add(Me.cboColdState)
        Me.PanelCold.Controls.Add(Me.Label28)
        Me.PanelCold.Controls.Add(Me.Label30)
        Me.PanelCold.Controls.Add(Me.Label29)
        Me.PanelCold.Controls.Add(Me.Label24)
        Me.PanelCold.Controls.Add(Me.Label31)
        Me.PanelCold.Controls.Add(Me.Label26)
        Me.PanelCold.Controls.Add(Me.Button16)
        Me.PanelCold.Controls.Add(Me.Label25)
        Me.PanelCold.Controls.Add(Me.Button17)
        Me.PanelCold.Controls.Add(Me.tbColdFlowRate)
        Me.PanelCold.Controls.Add(Me.Button20)
        Me.PanelCold.Controls.Add(Me.Button18)
        Me.PanelCold.Controls.Add(Me.tbColdFinalTemperature)
        Me.PanelCold.Controls.Add(Me.tbColdCp)
        Me.PanelCold.Controls.Add(Me.tbColdName)
        Me.PanelCold.Controls.Add(Me.cboColdFluidType)
        Me.PanelCold.Controls.Add(Me.cboColdFluid)
        Me.PanelCold.Controls.Add(Me.tbColdInitialTemperature)
        Me.PanelCold.HeaderBackColor1 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PanelCold.HeaderCol1 = "Header1"
        Me.PanelCold.HeaderCol2 = "Header2"
        Me.PanelCold.HeaderCol3 = "Header3"
        Me.PanelCold.HeaderCol4 = "Header4"
        Me.PanelCold.HeaderForeColor = System.Drawing.Color.Black
        Me.PanelCold.HeaderHeight = 20
        Me.PanelCold.HeaderIcon = My.Resources.ImagesEquipment.stream_16x16px
        Me.PanelCold.HeaderTitle = "Cold Stream"
        Me.PanelCold.IsCollapisble = False
        Me.PanelCold.IsExpanded = True
        Me.PanelCold.Location = New System.Drawing.Point(552, 84)
        Me.PanelCold.MarginCol1 = 343
        Me.PanelCold.MarginCol2 = 472
        Me.PanelCold.MarginCol3 = 621
        Me.PanelCold.MarginCol4 = 700
        Me.PanelCold.MarginTitle = 24
        Me.PanelCold.Name = "PanelCold"
        Me.PanelCold.Size = New System.Drawing.Size(308, 270)
        Me.PanelCold.TabIndex = 2
        '
        'lbColdState
        '
        Me.lbColdState.AutoSize = True
        Me.lbColdState.Enabled = False
        Me.lbColdState.Location = New System.Drawing.Point(12, 85)
        Me.lbColdState.Name = "lbColdState"
        Me.lbColdState.Size = New System.Drawing.Size(32, 13)
        Me.lbColdState.TabIndex = 866
        Me.lbColdState.Text = "State"
        '
        'cboColdState
        '
        Me.cboColdState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColdState.Enabled = False
        Me.cboColdState.FormattingEnabled = True
        Me.cboColdState.Location = New System.Drawing.Point(130, 82)
        Me.cboColdState.Name = "cboColdState"
        Me.cboColdState.Size = New System.Drawing.Size(168, 21)
        Me.cboColdState.TabIndex = 2
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 112)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(29, 13)
        Me.Label28.TabIndex = 856
        Me.Label28.Text = "Fluid"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(12, 58)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(52, 13)
        Me.Label30.TabIndex = 853
        Me.Label30.Text = "Fluid type"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 141)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(69, 13)
        Me.Label29.TabIndex = 854
        Me.Label29.Text = "Specific heat"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 247)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(50, 13)
        Me.Label24.TabIndex = 863
        Me.Label24.Text = "Flow rate"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 32)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 13)
        Me.Label31.TabIndex = 852
        Me.Label31.Text = "Name"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(10, 195)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(90, 13)
        Me.Label26.TabIndex = 859
        Me.Label26.Text = "Initial temperature"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(130, 242)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(64, 21)
        Me.Button16.TabIndex = 11
        Me.Button16.Text = "kg/min"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 221)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(88, 13)
        Me.Label25.TabIndex = 861
        Me.Label25.Text = "Final temperature"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(130, 216)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(64, 21)
        Me.Button17.TabIndex = 9
        Me.Button17.Text = "°C"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'tbColdFlowRate
        '
        Me.tbColdFlowRate.Location = New System.Drawing.Point(200, 242)
        Me.tbColdFlowRate.Name = "tbColdFlowRate"
        Me.tbColdFlowRate.Size = New System.Drawing.Size(98, 20)
        Me.tbColdFlowRate.TabIndex = 10
        Me.tbColdFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(130, 136)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(64, 21)
        Me.Button20.TabIndex = 5
        Me.Button20.Text = "kJ/kg°C"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(130, 190)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(64, 21)
        Me.Button18.TabIndex = 7
        Me.Button18.Text = "°C"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'tbColdFinalTemperature
        '
        Me.tbColdFinalTemperature.Location = New System.Drawing.Point(200, 217)
        Me.tbColdFinalTemperature.Name = "tbColdFinalTemperature"
        Me.tbColdFinalTemperature.Size = New System.Drawing.Size(98, 20)
        Me.tbColdFinalTemperature.TabIndex = 8
        Me.tbColdFinalTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbColdCp
        '
        Me.tbColdCp.Location = New System.Drawing.Point(200, 136)
        Me.tbColdCp.Name = "tbColdCp"
        Me.tbColdCp.Size = New System.Drawing.Size(98, 20)
        Me.tbColdCp.TabIndex = 4
        Me.tbColdCp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbColdName
        '
        Me.tbColdName.Location = New System.Drawing.Point(130, 29)
        Me.tbColdName.Name = "tbColdName"
        Me.tbColdName.Size = New System.Drawing.Size(168, 20)
        Me.tbColdName.TabIndex = 0
        '
        'cboColdFluidType
        '
        Me.cboColdFluidType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColdFluidType.FormattingEnabled = True
        Me.cboColdFluidType.Location = New System.Drawing.Point(130, 55)
        Me.cboColdFluidType.Name = "cboColdFluidType"
        Me.cboColdFluidType.Size = New System.Drawing.Size(168, 21)
        Me.cboColdFluidType.TabIndex = 1
        '
        'cboColdFluid
        '
        Me.cboColdFluid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColdFluid.FormattingEnabled = True
        Me.cboColdFluid.Location = New System.Drawing.Point(130, 109)
        Me.cboColdFluid.Name = "cboColdFluid"
        Me.cboColdFluid.Size = New System.Drawing.Size(168, 21)
        Me.cboColdFluid.TabIndex = 3
        '
        'tbColdInitialTemperature
        '
        Me.tbColdInitialTemperature.Location = New System.Drawing.Point(200, 190)
        Me.tbColdInitialTemperature.Name = "tbColdInitialTemperature"
        Me.tbColdInitialTemperature.Size = New System.Drawing.Size(98, 20)
        Me.tbColdInitialTemperature.TabIndex = 6
        Me.tbColdInitialTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelHot
        '
        Me.PanelHot.BackColor = System.Drawing.SystemColors.Control
        Me.PanelHot.Controls.Add(Me.lbHotState)
        Me.PanelHot.Controls.Add(Me.cboHotState)
        Me.PanelHot.Controls.Add(Me.Label18)
        Me.PanelHot.Controls.Add(Me.cmdHotCpUnit)
        Me.PanelHot.Controls.Add(Me.cmdHotSteamPressureUnit)
        Me.PanelHot.Controls.Add(Me.Label2)
        Me.PanelHot.Controls.Add(Me.Button10)
        Me.PanelHot.Controls.Add(Me.Label14)
        Me.PanelHot.Controls.Add(Me.Label5)
        Me.PanelHot.Controls.Add(Me.lbHotCpCaption)
        Me.PanelHot.Controls.Add(Me.Button11)
        Me.PanelHot.Controls.Add(Me.tbHotFlowRate)
        Me.PanelHot.Controls.Add(Me.Label6)
        Me.PanelHot.Controls.Add(Me.Button12)
        Me.PanelHot.Controls.Add(Me.lbHotSteamPressureCaption)
        Me.PanelHot.Controls.Add(Me.Label22)
        Me.PanelHot.Controls.Add(Me.tbHotFinalTemperature)
        Me.PanelHot.Controls.Add(Me.tbHotName)
        Me.PanelHot.Controls.Add(Me.cboHotFluidType)
        Me.PanelHot.Controls.Add(Me.tbHotInitialTemperature)
        Me.PanelHot.Controls.Add(Me.cboHotFluid)
        Me.PanelHot.Controls.Add(Me.tbHotSteamPressure)
        Me.PanelHot.Controls.Add(Me.tbHotCp)
        Me.PanelHot.HeaderBackColor1 = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.PanelHot.HeaderCol1 = "Header1"
        Me.PanelHot.HeaderCol2 = "Header2"
        Me.PanelHot.HeaderCol3 = "Header3"
        Me.PanelHot.HeaderCol4 = "Header4"
        Me.PanelHot.HeaderForeColor = System.Drawing.Color.Black
        Me.PanelHot.HeaderHeight = 20
        Me.PanelHot.HeaderIcon = My.Resources.ImagesEquipment.stream_16x16px
        Me.PanelHot.HeaderTitle = "Hot Stream"
        Me.PanelHot.IsCollapisble = False
        Me.PanelHot.IsExpanded = True
        Me.PanelHot.Location = New System.Drawing.Point(3, 84)
        Me.PanelHot.MarginCol1 = 343
        Me.PanelHot.MarginCol2 = 472
        Me.PanelHot.MarginCol3 = 621
        Me.PanelHot.MarginCol4 = 700
        Me.PanelHot.MarginTitle = 24
        Me.PanelHot.Name = "PanelHot"
        Me.PanelHot.Size = New System.Drawing.Size(294, 270)
        Me.PanelHot.TabIndex = 1
        '
        'lbHotState
        '
        Me.lbHotState.AutoSize = True
        Me.lbHotState.Location = New System.Drawing.Point(9, 85)
        Me.lbHotState.Name = "lbHotState"
        Me.lbHotState.Size = New System.Drawing.Size(32, 13)
        Me.lbHotState.TabIndex = 867
        Me.lbHotState.Text = "State"
        '
        'cboHotState
        '
        Me.cboHotState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHotState.FormattingEnabled = True
        Me.cboHotState.Location = New System.Drawing.Point(123, 82)
        Me.cboHotState.Name = "cboHotState"
        Me.cboHotState.Size = New System.Drawing.Size(168, 21)
        Me.cboHotState.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 58)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(52, 13)
        Me.Label18.TabIndex = 854
        Me.Label18.Text = "Fluid type"
        '
        'cmdHotCpUnit
        '
        Me.cmdHotCpUnit.IgnoreComboBox = False
        Me.cmdHotCpUnit.Location = New System.Drawing.Point(123, 136)
        Me.cmdHotCpUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cmdHotCpUnit.MinimumSize = New System.Drawing.Size(64, 21)
        Me.cmdHotCpUnit.Name = "cmdHotCpUnit"
        Me.cmdHotCpUnit.ReadOnly = False
        Me.cmdHotCpUnit.Size = New System.Drawing.Size(64, 21)
        Me.cmdHotCpUnit.TabIndex = 5
        Me.cmdHotCpUnit.DefaultValue = "kJ/kg°C"
        '
        'cmdHotSteamPressureUnit
        '
        Me.cmdHotSteamPressureUnit.IgnoreComboBox = False
        Me.cmdHotSteamPressureUnit.Location = New System.Drawing.Point(123, 161)
        Me.cmdHotSteamPressureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cmdHotSteamPressureUnit.MinimumSize = New System.Drawing.Size(64, 21)
        Me.cmdHotSteamPressureUnit.Name = "cmdHotSteamPressureUnit"
        Me.cmdHotSteamPressureUnit.ReadOnly = False
        Me.cmdHotSteamPressureUnit.Size = New System.Drawing.Size(64, 21)
        Me.cmdHotSteamPressureUnit.TabIndex = 7
        Me.cmdHotSteamPressureUnit.DefaultValue = "psi(g)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 245)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 864
        Me.Label2.Text = "Flow rate"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(123, 240)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(64, 21)
        Me.Button10.TabIndex = 13
        Me.Button10.Text = "kg/min"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 13)
        Me.Label14.TabIndex = 857
        Me.Label14.Text = "Fluid"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 219)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 862
        Me.Label5.Text = "Final temperature"
        '
        'lbHotCpCaption
        '
        Me.lbHotCpCaption.AutoSize = True
        Me.lbHotCpCaption.Location = New System.Drawing.Point(9, 141)
        Me.lbHotCpCaption.Name = "lbHotCpCaption"
        Me.lbHotCpCaption.Size = New System.Drawing.Size(69, 13)
        Me.lbHotCpCaption.TabIndex = 855
        Me.lbHotCpCaption.Text = "Specific heat"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(123, 214)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(64, 21)
        Me.Button11.TabIndex = 11
        Me.Button11.Text = "°C"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'tbHotFlowRate
        '
        Me.tbHotFlowRate.Location = New System.Drawing.Point(193, 240)
        Me.tbHotFlowRate.Name = "tbHotFlowRate"
        Me.tbHotFlowRate.Size = New System.Drawing.Size(98, 20)
        Me.tbHotFlowRate.TabIndex = 12
        Me.tbHotFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 860
        Me.Label6.Text = "Initial temperature"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(123, 188)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(64, 21)
        Me.Button12.TabIndex = 9
        Me.Button12.Text = "°C"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'lbHotSteamPressureCaption
        '
        Me.lbHotSteamPressureCaption.AutoSize = True
        Me.lbHotSteamPressureCaption.Location = New System.Drawing.Point(9, 167)
        Me.lbHotSteamPressureCaption.Name = "lbHotSteamPressureCaption"
        Me.lbHotSteamPressureCaption.Size = New System.Drawing.Size(80, 13)
        Me.lbHotSteamPressureCaption.TabIndex = 858
        Me.lbHotSteamPressureCaption.Text = "Steam pressure"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(9, 32)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(35, 13)
        Me.Label22.TabIndex = 853
        Me.Label22.Text = "Name"
        '
        'tbHotFinalTemperature
        '
        Me.tbHotFinalTemperature.Location = New System.Drawing.Point(193, 214)
        Me.tbHotFinalTemperature.Name = "tbHotFinalTemperature"
        Me.tbHotFinalTemperature.Size = New System.Drawing.Size(98, 20)
        Me.tbHotFinalTemperature.TabIndex = 10
        Me.tbHotFinalTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbHotName
        '
        Me.tbHotName.Location = New System.Drawing.Point(123, 29)
        Me.tbHotName.Name = "tbHotName"
        Me.tbHotName.Size = New System.Drawing.Size(168, 20)
        Me.tbHotName.TabIndex = 0
        '
        'cboHotFluidType
        '
        Me.cboHotFluidType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHotFluidType.FormattingEnabled = True
        Me.cboHotFluidType.Location = New System.Drawing.Point(123, 55)
        Me.cboHotFluidType.Name = "cboHotFluidType"
        Me.cboHotFluidType.Size = New System.Drawing.Size(168, 21)
        Me.cboHotFluidType.TabIndex = 1
        '
        'tbHotInitialTemperature
        '
        Me.tbHotInitialTemperature.Location = New System.Drawing.Point(193, 188)
        Me.tbHotInitialTemperature.Name = "tbHotInitialTemperature"
        Me.tbHotInitialTemperature.Size = New System.Drawing.Size(98, 20)
        Me.tbHotInitialTemperature.TabIndex = 8
        Me.tbHotInitialTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboHotFluid
        '
        Me.cboHotFluid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHotFluid.FormattingEnabled = True
        Me.cboHotFluid.Location = New System.Drawing.Point(123, 109)
        Me.cboHotFluid.Name = "cboHotFluid"
        Me.cboHotFluid.Size = New System.Drawing.Size(168, 21)
        Me.cboHotFluid.TabIndex = 3
        '
        'tbHotSteamPressure
        '
        Me.tbHotSteamPressure.Location = New System.Drawing.Point(193, 162)
        Me.tbHotSteamPressure.Name = "tbHotSteamPressure"
        Me.tbHotSteamPressure.Size = New System.Drawing.Size(98, 20)
        Me.tbHotSteamPressure.TabIndex = 6
        Me.tbHotSteamPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbHotCp
        '
        Me.tbHotCp.Location = New System.Drawing.Point(193, 136)
        Me.tbHotCp.Name = "tbHotCp"
        Me.tbHotCp.Size = New System.Drawing.Size(98, 20)
        Me.tbHotCp.TabIndex = 4
        Me.tbHotCp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.AutoSize = True
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.Controls.Add(Me.cboInconnue3)
        Me.UcCollapsiblePanel4.Controls.Add(Me.lbUnknown3)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label16)
        Me.UcCollapsiblePanel4.Controls.Add(Me.cboInconnue1)
        Me.UcCollapsiblePanel4.Controls.Add(Me.lbUnknown1)
        Me.UcCollapsiblePanel4.Controls.Add(Me.cboInconnue2)
        Me.UcCollapsiblePanel4.Controls.Add(Me.lbUnknown2)
        Me.UcCollapsiblePanel4.Controls.Add(Me.cboCalculationMethod)
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderCol1 = ""
        Me.UcCollapsiblePanel4.HeaderCol2 = ""
        Me.UcCollapsiblePanel4.HeaderCol3 = ""
        Me.UcCollapsiblePanel4.HeaderCol4 = ""
        Me.UcCollapsiblePanel4.HeaderForeColor = System.Drawing.Color.Black
        Me.UcCollapsiblePanel4.HeaderHeight = 20
        Me.UcCollapsiblePanel4.HeaderIcon = My.Resources.ImagesEquipment.GeneralInformation_16x16px
        Me.UcCollapsiblePanel4.HeaderTitle = "Calculation"
        Me.UcCollapsiblePanel4.IsCollapisble = False
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 1)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(857, 77)
        Me.UcCollapsiblePanel4.TabIndex = 0
        '
        'cboInconnue3
        '
        Me.cboInconnue3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInconnue3.FormattingEnabled = True
        Me.cboInconnue3.Items.AddRange(New Object() {"Cold initial temperature", "Cold final temperature", "Cold flow rate", "Duty"})
        Me.cboInconnue3.Location = New System.Drawing.Point(654, 50)
        Me.cboInconnue3.Name = "cboInconnue3"
        Me.cboInconnue3.Size = New System.Drawing.Size(179, 21)
        Me.cboInconnue3.TabIndex = 3
        '
        'lbUnknown3
        '
        Me.lbUnknown3.AutoSize = True
        Me.lbUnknown3.Location = New System.Drawing.Point(586, 53)
        Me.lbUnknown3.Name = "lbUnknown3"
        Me.lbUnknown3.Size = New System.Drawing.Size(62, 13)
        Me.lbUnknown3.TabIndex = 806
        Me.lbUnknown3.Text = "Unknown 3"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(97, 13)
        Me.Label16.TabIndex = 799
        Me.Label16.Text = "Calculation method"
        '
        'cboInconnue1
        '
        Me.cboInconnue1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInconnue1.FormattingEnabled = True
        Me.cboInconnue1.Items.AddRange(New Object() {"Hot initial temperature", "Hot final temperature", "Hot flow rate", "Duty"})
        Me.cboInconnue1.Location = New System.Drawing.Point(112, 50)
        Me.cboInconnue1.Name = "cboInconnue1"
        Me.cboInconnue1.Size = New System.Drawing.Size(179, 21)
        Me.cboInconnue1.TabIndex = 1
        '
        'lbUnknown1
        '
        Me.lbUnknown1.AutoSize = True
        Me.lbUnknown1.Location = New System.Drawing.Point(9, 53)
        Me.lbUnknown1.Name = "lbUnknown1"
        Me.lbUnknown1.Size = New System.Drawing.Size(62, 13)
        Me.lbUnknown1.TabIndex = 801
        Me.lbUnknown1.Text = "Unknown 1"
        '
        'cboInconnue2
        '
        Me.cboInconnue2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInconnue2.FormattingEnabled = True
        Me.cboInconnue2.Items.AddRange(New Object() {"Cold initial temperature", "Cold final temperature", "Cold flow rate", "Duty"})
        Me.cboInconnue2.Location = New System.Drawing.Point(375, 50)
        Me.cboInconnue2.Name = "cboInconnue2"
        Me.cboInconnue2.Size = New System.Drawing.Size(179, 21)
        Me.cboInconnue2.TabIndex = 2
        '
        'lbUnknown2
        '
        Me.lbUnknown2.AutoSize = True
        Me.lbUnknown2.Location = New System.Drawing.Point(307, 53)
        Me.lbUnknown2.Name = "lbUnknown2"
        Me.lbUnknown2.Size = New System.Drawing.Size(62, 13)
        Me.lbUnknown2.TabIndex = 804
        Me.lbUnknown2.Text = "Unknown 2"
        '
        'cboCalculationMethod
        '
        Me.cboCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCalculationMethod.FormattingEnabled = True
        Me.cboCalculationMethod.Items.AddRange(New Object() {"Efficiency known", "Duty unknown", "Duty known"})
        Me.cboCalculationMethod.Location = New System.Drawing.Point(112, 23)
        Me.cboCalculationMethod.Name = "cboCalculationMethod"
        Me.cboCalculationMethod.Size = New System.Drawing.Size(179, 21)
        Me.cboCalculationMethod.TabIndex = 0
        '
        'frmHeatExchangerDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(862, 425)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tbEfficiency)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lbColdTout)
        Me.Controls.Add(Me.lbColdTin)
        Me.Controls.Add(Me.lbHotTout)
        Me.Controls.Add(Me.lbHotTin)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.tbDuty)
        Me.Controls.Add(Me.tbLMTD)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.PanelCold)
        Me.Controls.Add(Me.PanelHot)
        Me.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHeatExchangerDetails"
        Me.ShowIcon = False
        Me.Text = "Heat Exchanger"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCold.ResumeLayout(False)
        Me.PanelCold.PerformLayout()
        Me.PanelHot.ResumeLayout(False)
        Me.PanelHot.PerformLayout()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.UcCollapsiblePanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UcCollapsiblePanel4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelHot As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents cboInconnue3 As System.Windows.Forms.ComboBox
    Friend WithEvents lbUnknown3 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboInconnue1 As System.Windows.Forms.ComboBox
    Friend WithEvents lbUnknown1 As System.Windows.Forms.Label
    Friend WithEvents cboCalculationMethod As System.Windows.Forms.ComboBox
    Friend WithEvents cboInconnue2 As System.Windows.Forms.ComboBox
    Friend WithEvents lbUnknown2 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents tbHotFlowRate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbHotFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lbHotSteamPressureCaption As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tbHotInitialTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lbHotCpCaption As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tbHotSteamPressure As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cboHotFluid As System.Windows.Forms.ComboBox
    Friend WithEvents tbHotName As System.Windows.Forms.TextBox
    Friend WithEvents cboHotFluidType As System.Windows.Forms.ComboBox
    Friend WithEvents tbHotCp As System.Windows.Forms.TextBox
    Friend WithEvents PanelCold As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents tbColdFlowRate As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents tbColdFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents tbColdInitialTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents tbColdName As System.Windows.Forms.TextBox
    Friend WithEvents cboColdFluidType As System.Windows.Forms.ComboBox
    Friend WithEvents cboColdFluid As System.Windows.Forms.ComboBox
    Friend WithEvents tbColdCp As System.Windows.Forms.TextBox
    Friend WithEvents tbEfficiency As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lbColdTout As System.Windows.Forms.Label
    Friend WithEvents lbColdTin As System.Windows.Forms.Label
    Friend WithEvents lbHotTout As System.Windows.Forms.Label
    Friend WithEvents lbHotTin As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tbDuty As System.Windows.Forms.TextBox
    Friend WithEvents tbLMTD As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdHotSteamPressureUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdHotCpUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lbHotState As System.Windows.Forms.Label
    Friend WithEvents cboHotState As System.Windows.Forms.ComboBox
    Friend WithEvents lbColdState As System.Windows.Forms.Label
    Friend WithEvents cboColdState As System.Windows.Forms.ComboBox
End Class
End Namespace
