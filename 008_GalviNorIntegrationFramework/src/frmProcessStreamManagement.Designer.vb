<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcessStreamManagement
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        MyBase.Dispose(disposing)

    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProcessStreamManagement))
        Me.FrameHeatExchanger = New System.Windows.Forms.GroupBox()
        Me.lblExchangerName = New System.Windows.Forms.Label()
        Me.cmdHeatExchangerBackModuleGlobal = New System.Windows.Forms.Button()
        Me.lbBalanceSave = New System.Windows.Forms.Label()
        Me.lbDutyUnit = New System.Windows.Forms.Label()
        Me.lbLMTDUnit = New System.Windows.Forms.Label()
        Me.lbLMTD = New System.Windows.Forms.Label()
        Me.txtLMTD = New System.Windows.Forms.TextBox()
        Me.txtDuty = New System.Windows.Forms.TextBox()
        Me.cmdBalance = New System.Windows.Forms.Button()
        Me.radioMethod2 = New System.Windows.Forms.RadioButton()
        Me.radioMethod1 = New System.Windows.Forms.RadioButton()
        Me.chkDuty = New System.Windows.Forms.CheckBox()
        Me.lbToutCold = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FrameColdSide = New System.Windows.Forms.GroupBox()
        Me.cmdFlashSteamCalculationCold = New System.Windows.Forms.Button()
        Me.lbColdResult = New System.Windows.Forms.Label()
        Me.lbColdResultUnit = New System.Windows.Forms.Label()
        Me.txtColdResult = New System.Windows.Forms.TextBox()
        Me.lbTempContributionUnitCold = New System.Windows.Forms.Label()
        Me.lbFlowRateUnitCold = New System.Windows.Forms.Label()
        Me.lbToutUnitCold = New System.Windows.Forms.Label()
        Me.lbTinUnitCold = New System.Windows.Forms.Label()
        Me.lbCpUnitCold = New System.Windows.Forms.Label()
        Me.lbFluidTypeCold = New System.Windows.Forms.Label()
        Me.lbFluidCold = New System.Windows.Forms.Label()
        Me.lbCpCold = New System.Windows.Forms.Label()
        Me.lbTempContributionCold = New System.Windows.Forms.Label()
        Me.lbStreamNameCold = New System.Windows.Forms.Label()
        Me.chkTinCold = New System.Windows.Forms.CheckBox()
        Me.chkToutCold = New System.Windows.Forms.CheckBox()
        Me.chkFlowRateCold = New System.Windows.Forms.CheckBox()
        Me.txtTempContributionCold = New System.Windows.Forms.TextBox()
        Me.txtColdStreamName = New System.Windows.Forms.TextBox()
        Me.cboFluidCold = New System.Windows.Forms.ComboBox()
        Me.cboFluidTypeCold = New System.Windows.Forms.ComboBox()
        Me.txtCpCold = New System.Windows.Forms.TextBox()
        Me.txtTinCold = New System.Windows.Forms.TextBox()
        Me.txtToutCold = New System.Windows.Forms.TextBox()
        Me.txtFlowRateCold = New System.Windows.Forms.TextBox()
        Me.lbTinHot = New System.Windows.Forms.Label()
        Me.FrameHotSide = New System.Windows.Forms.GroupBox()
        Me.cmdFlashSteamCalculationHot = New System.Windows.Forms.Button()
        Me.lbTempContributionUnitHot = New System.Windows.Forms.Label()
        Me.lbFlowRateUnitHot = New System.Windows.Forms.Label()
        Me.lbToutUnitHot = New System.Windows.Forms.Label()
        Me.lbTinUnitHot = New System.Windows.Forms.Label()
        Me.lbSteamPressureUnit = New System.Windows.Forms.Label()
        Me.lbCpUnitHot = New System.Windows.Forms.Label()
        Me.lbFluidTypeHot = New System.Windows.Forms.Label()
        Me.lbFluidHot = New System.Windows.Forms.Label()
        Me.lbCpHot = New System.Windows.Forms.Label()
        Me.lbSteamPressure = New System.Windows.Forms.Label()
        Me.lbTempContributionHot = New System.Windows.Forms.Label()
        Me.lbStreamNameHot = New System.Windows.Forms.Label()
        Me.cboFluidHot = New System.Windows.Forms.ComboBox()
        Me.cboFluidTypeHot = New System.Windows.Forms.ComboBox()
        Me.chkTinHot = New System.Windows.Forms.CheckBox()
        Me.chkToutHot = New System.Windows.Forms.CheckBox()
        Me.chkFlowRateHot = New System.Windows.Forms.CheckBox()
        Me.txtCpHot = New System.Windows.Forms.TextBox()
        Me.txtSteamPressureHot = New System.Windows.Forms.TextBox()
        Me.txtTinHot = New System.Windows.Forms.TextBox()
        Me.txtToutHot = New System.Windows.Forms.TextBox()
        Me.txtFlowRateHot = New System.Windows.Forms.TextBox()
        Me.txtTempContributionHot = New System.Windows.Forms.TextBox()
        Me.txtHotStreamName = New System.Windows.Forms.TextBox()
        Me.cmdDeleteHeatExchanger = New System.Windows.Forms.Button()
        Me.lbToutHot = New System.Windows.Forms.Label()
        Me.cmdNewHeatExchanger = New System.Windows.Forms.Button()
        Me.cboHeatExchanger = New System.Windows.Forms.ComboBox()
        Me.lbTinCold = New System.Windows.Forms.Label()
        Me.lbHeatExchanger = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.FrameUnmatchStream = New System.Windows.Forms.GroupBox()
        Me.cmdFlashSteamCalculation = New System.Windows.Forms.Button()
        Me.cmdUnmatchStreamBackModuleGlobal = New System.Windows.Forms.Button()
        Me.txtOther = New System.Windows.Forms.TextBox()
        Me.lbDutyUnmatchUnit = New System.Windows.Forms.Label()
        Me.lbFluidType = New System.Windows.Forms.Label()
        Me.cmdSaveStream = New System.Windows.Forms.Button()
        Me.cboFluid = New System.Windows.Forms.ComboBox()
        Me.cboFluidType = New System.Windows.Forms.ComboBox()
        Me.txtDutyUnmatch = New System.Windows.Forms.TextBox()
        Me.txtTempContribution = New System.Windows.Forms.TextBox()
        Me.txtWeeks = New System.Windows.Forms.TextBox()
        Me.txtDays = New System.Windows.Forms.TextBox()
        Me.txtHours = New System.Windows.Forms.TextBox()
        Me.txtFlowRate = New System.Windows.Forms.TextBox()
        Me.txtTout = New System.Windows.Forms.TextBox()
        Me.txtTin = New System.Windows.Forms.TextBox()
        Me.txtCp = New System.Windows.Forms.TextBox()
        Me.lbCpUnit = New System.Windows.Forms.Label()
        Me.lbTinUnit = New System.Windows.Forms.Label()
        Me.lbToutUnit = New System.Windows.Forms.Label()
        Me.lbFlowRateUnit = New System.Windows.Forms.Label()
        Me.lbOperatingUnit1 = New System.Windows.Forms.Label()
        Me.lbOperatingUnit2 = New System.Windows.Forms.Label()
        Me.lbOperatingUnit3 = New System.Windows.Forms.Label()
        Me.lblXDegreeCelsius = New System.Windows.Forms.Label()
        Me.lbTempContribution = New System.Windows.Forms.Label()
        Me.lbFlowRate = New System.Windows.Forms.Label()
        Me.lbTin = New System.Windows.Forms.Label()
        Me.lbDutyUnmatch = New System.Windows.Forms.Label()
        Me.lbOperating = New System.Windows.Forms.Label()
        Me.lbTout = New System.Windows.Forms.Label()
        Me.lbCp = New System.Windows.Forms.Label()
        Me.lbFluid = New System.Windows.Forms.Label()
        Me.radioMethod2Unmatch = New System.Windows.Forms.RadioButton()
        Me.radioMethod1Unmatch = New System.Windows.Forms.RadioButton()
        Me.cmdDeleteStream = New System.Windows.Forms.Button()
        Me.cmdNewStream = New System.Windows.Forms.Button()
        Me.cboStream = New System.Windows.Forms.ComboBox()
        Me.lbStream = New System.Windows.Forms.Label()
        Me.lbCommentaires = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lbCommentairesEquipments = New System.Windows.Forms.Label()
        Me.lbCommentairesComments = New System.Windows.Forms.Label()
        Me.lbProcessLiquidStream = New System.Windows.Forms.Label()
        Me.lbProcessGasStream = New System.Windows.Forms.Label()
        Me.lbUtilityStream = New System.Windows.Forms.Label()
        Me.cmdOptions = New System.Windows.Forms.Button()
        Me.cmdStream = New System.Windows.Forms.Button()
        Me.cmdHeatExchanger = New System.Windows.Forms.Button()
        Me.FrameHeatExchanger.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameColdSide.SuspendLayout()
        Me.FrameHotSide.SuspendLayout()
        Me.FrameUnmatchStream.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrameHeatExchanger
        '
        Me.FrameHeatExchanger.Controls.Add(Me.lblExchangerName)
        Me.FrameHeatExchanger.Controls.Add(Me.cmdHeatExchangerBackModuleGlobal)
        Me.FrameHeatExchanger.Controls.Add(Me.lbBalanceSave)
        Me.FrameHeatExchanger.Controls.Add(Me.lbDutyUnit)
        Me.FrameHeatExchanger.Controls.Add(Me.lbLMTDUnit)
        Me.FrameHeatExchanger.Controls.Add(Me.lbLMTD)
        Me.FrameHeatExchanger.Controls.Add(Me.txtLMTD)
        Me.FrameHeatExchanger.Controls.Add(Me.txtDuty)
        Me.FrameHeatExchanger.Controls.Add(Me.cmdBalance)
        Me.FrameHeatExchanger.Controls.Add(Me.radioMethod2)
        Me.FrameHeatExchanger.Controls.Add(Me.radioMethod1)
        Me.FrameHeatExchanger.Controls.Add(Me.chkDuty)
        Me.FrameHeatExchanger.Controls.Add(Me.lbToutCold)
        Me.FrameHeatExchanger.Controls.Add(Me.PictureBox1)
        Me.FrameHeatExchanger.Controls.Add(Me.FrameColdSide)
        Me.FrameHeatExchanger.Controls.Add(Me.lbTinHot)
        Me.FrameHeatExchanger.Controls.Add(Me.FrameHotSide)
        Me.FrameHeatExchanger.Controls.Add(Me.cmdDeleteHeatExchanger)
        Me.FrameHeatExchanger.Controls.Add(Me.lbToutHot)
        Me.FrameHeatExchanger.Controls.Add(Me.cmdNewHeatExchanger)
        Me.FrameHeatExchanger.Controls.Add(Me.cboHeatExchanger)
        Me.FrameHeatExchanger.Controls.Add(Me.lbTinCold)
        Me.FrameHeatExchanger.Controls.Add(Me.lbHeatExchanger)
        Me.FrameHeatExchanger.Location = New System.Drawing.Point(12, 6)
        Me.FrameHeatExchanger.Name = "FrameHeatExchanger"
        Me.FrameHeatExchanger.Size = New System.Drawing.Size(904, 451)
        Me.FrameHeatExchanger.TabIndex = 0
        Me.FrameHeatExchanger.TabStop = False
        '
        'lblExchangerName
        '
        Me.lblExchangerName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblExchangerName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblExchangerName.Location = New System.Drawing.Point(338, 16)
        Me.lblExchangerName.Name = "lblExchangerName"
        Me.lblExchangerName.Size = New System.Drawing.Size(287, 19)
        Me.lblExchangerName.TabIndex = 40
        Me.lblExchangerName.Text = "Heat exchanger name"
        Me.lblExchangerName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHeatExchangerBackModuleGlobal
        '
        Me.cmdHeatExchangerBackModuleGlobal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdHeatExchangerBackModuleGlobal.Location = New System.Drawing.Point(508, 421)
        Me.cmdHeatExchangerBackModuleGlobal.Name = "cmdHeatExchangerBackModuleGlobal"
        Me.cmdHeatExchangerBackModuleGlobal.Size = New System.Drawing.Size(153, 23)
        Me.cmdHeatExchangerBackModuleGlobal.TabIndex = 39
        Me.cmdHeatExchangerBackModuleGlobal.Text = "Return to Analysis Module"
        Me.cmdHeatExchangerBackModuleGlobal.UseVisualStyleBackColor = True
        '
        'lbBalanceSave
        '
        Me.lbBalanceSave.AutoSize = True
        Me.lbBalanceSave.Location = New System.Drawing.Point(528, 427)
        Me.lbBalanceSave.Name = "lbBalanceSave"
        Me.lbBalanceSave.Size = New System.Drawing.Size(0, 13)
        Me.lbBalanceSave.TabIndex = 19
        Me.lbBalanceSave.Visible = False
        '
        'lbDutyUnit
        '
        Me.lbDutyUnit.AutoSize = True
        Me.lbDutyUnit.Location = New System.Drawing.Point(548, 399)
        Me.lbDutyUnit.Name = "lbDutyUnit"
        Me.lbDutyUnit.Size = New System.Drawing.Size(24, 13)
        Me.lbDutyUnit.TabIndex = 18
        Me.lbDutyUnit.Text = "kW"
        '
        'lbLMTDUnit
        '
        Me.lbLMTDUnit.AutoSize = True
        Me.lbLMTDUnit.Location = New System.Drawing.Point(548, 372)
        Me.lbLMTDUnit.Name = "lbLMTDUnit"
        Me.lbLMTDUnit.Size = New System.Drawing.Size(18, 13)
        Me.lbLMTDUnit.TabIndex = 17
        Me.lbLMTDUnit.Text = "°C"
        '
        'lbLMTD
        '
        Me.lbLMTD.AutoSize = True
        Me.lbLMTD.Location = New System.Drawing.Point(373, 372)
        Me.lbLMTD.Name = "lbLMTD"
        Me.lbLMTD.Size = New System.Drawing.Size(37, 13)
        Me.lbLMTD.TabIndex = 16
        Me.lbLMTD.Text = "LMTD"
        '
        'txtLMTD
        '
        Me.txtLMTD.Location = New System.Drawing.Point(442, 369)
        Me.txtLMTD.Name = "txtLMTD"
        Me.txtLMTD.Size = New System.Drawing.Size(100, 20)
        Me.txtLMTD.TabIndex = 15
        '
        'txtDuty
        '
        Me.txtDuty.Location = New System.Drawing.Point(442, 395)
        Me.txtDuty.Name = "txtDuty"
        Me.txtDuty.Size = New System.Drawing.Size(100, 20)
        Me.txtDuty.TabIndex = 0
        '
        'cmdBalance
        '
        Me.cmdBalance.Location = New System.Drawing.Point(330, 421)
        Me.cmdBalance.Name = "cmdBalance"
        Me.cmdBalance.Size = New System.Drawing.Size(91, 23)
        Me.cmdBalance.TabIndex = 13
        Me.cmdBalance.Text = "Balance/Save"
        Me.cmdBalance.UseVisualStyleBackColor = True
        '
        'radioMethod2
        '
        Me.radioMethod2.Location = New System.Drawing.Point(508, 44)
        Me.radioMethod2.Name = "radioMethod2"
        Me.radioMethod2.Size = New System.Drawing.Size(104, 24)
        Me.radioMethod2.TabIndex = 12
        Me.radioMethod2.TabStop = True
        Me.radioMethod2.Text = "Method 2"
        Me.radioMethod2.UseVisualStyleBackColor = True
        Me.radioMethod2.Visible = False
        '
        'radioMethod1
        '
        Me.radioMethod1.Location = New System.Drawing.Point(360, 44)
        Me.radioMethod1.Name = "radioMethod1"
        Me.radioMethod1.Size = New System.Drawing.Size(104, 24)
        Me.radioMethod1.TabIndex = 11
        Me.radioMethod1.TabStop = True
        Me.radioMethod1.Text = "Method 1"
        Me.radioMethod1.UseVisualStyleBackColor = True
        Me.radioMethod1.Visible = False
        '
        'chkDuty
        '
        Me.chkDuty.AutoSize = True
        Me.chkDuty.Location = New System.Drawing.Point(362, 397)
        Me.chkDuty.Name = "chkDuty"
        Me.chkDuty.Size = New System.Drawing.Size(48, 17)
        Me.chkDuty.TabIndex = 13
        Me.chkDuty.Text = "Duty"
        Me.chkDuty.UseVisualStyleBackColor = True
        '
        'lbToutCold
        '
        Me.lbToutCold.Location = New System.Drawing.Point(284, 339)
        Me.lbToutCold.Name = "lbToutCold"
        Me.lbToutCold.Size = New System.Drawing.Size(50, 13)
        Me.lbToutCold.TabIndex = 10
        Me.lbToutCold.Text = "ToutCold"
        Me.lbToutCold.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(342, 67)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(279, 296)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'FrameColdSide
        '
        Me.FrameColdSide.Controls.Add(Me.cmdFlashSteamCalculationCold)
        Me.FrameColdSide.Controls.Add(Me.lbColdResult)
        Me.FrameColdSide.Controls.Add(Me.lbColdResultUnit)
        Me.FrameColdSide.Controls.Add(Me.txtColdResult)
        Me.FrameColdSide.Controls.Add(Me.lbTempContributionUnitCold)
        Me.FrameColdSide.Controls.Add(Me.lbFlowRateUnitCold)
        Me.FrameColdSide.Controls.Add(Me.lbToutUnitCold)
        Me.FrameColdSide.Controls.Add(Me.lbTinUnitCold)
        Me.FrameColdSide.Controls.Add(Me.lbCpUnitCold)
        Me.FrameColdSide.Controls.Add(Me.lbFluidTypeCold)
        Me.FrameColdSide.Controls.Add(Me.lbFluidCold)
        Me.FrameColdSide.Controls.Add(Me.lbCpCold)
        Me.FrameColdSide.Controls.Add(Me.lbTempContributionCold)
        Me.FrameColdSide.Controls.Add(Me.lbStreamNameCold)
        Me.FrameColdSide.Controls.Add(Me.chkTinCold)
        Me.FrameColdSide.Controls.Add(Me.chkToutCold)
        Me.FrameColdSide.Controls.Add(Me.chkFlowRateCold)
        Me.FrameColdSide.Controls.Add(Me.txtTempContributionCold)
        Me.FrameColdSide.Controls.Add(Me.txtColdStreamName)
        Me.FrameColdSide.Controls.Add(Me.cboFluidCold)
        Me.FrameColdSide.Controls.Add(Me.cboFluidTypeCold)
        Me.FrameColdSide.Controls.Add(Me.txtCpCold)
        Me.FrameColdSide.Controls.Add(Me.txtTinCold)
        Me.FrameColdSide.Controls.Add(Me.txtToutCold)
        Me.FrameColdSide.Controls.Add(Me.txtFlowRateCold)
        Me.FrameColdSide.Location = New System.Drawing.Point(627, 44)
        Me.FrameColdSide.Name = "FrameColdSide"
        Me.FrameColdSide.Size = New System.Drawing.Size(269, 319)
        Me.FrameColdSide.TabIndex = 5
        Me.FrameColdSide.TabStop = False
        '
        'cmdFlashSteamCalculationCold
        '
        Me.cmdFlashSteamCalculationCold.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdFlashSteamCalculationCold.Location = New System.Drawing.Point(81, 153)
        Me.cmdFlashSteamCalculationCold.Name = "cmdFlashSteamCalculationCold"
        Me.cmdFlashSteamCalculationCold.Size = New System.Drawing.Size(153, 23)
        Me.cmdFlashSteamCalculationCold.TabIndex = 37
        Me.cmdFlashSteamCalculationCold.Text = "Flash Steam Calculation"
        Me.cmdFlashSteamCalculationCold.UseVisualStyleBackColor = True
        Me.cmdFlashSteamCalculationCold.Visible = False
        '
        'lbColdResult
        '
        Me.lbColdResult.AutoSize = True
        Me.lbColdResult.Location = New System.Drawing.Point(6, 381)
        Me.lbColdResult.Name = "lbColdResult"
        Me.lbColdResult.Size = New System.Drawing.Size(0, 13)
        Me.lbColdResult.TabIndex = 47
        '
        'lbColdResultUnit
        '
        Me.lbColdResultUnit.AutoSize = True
        Me.lbColdResultUnit.Location = New System.Drawing.Point(216, 293)
        Me.lbColdResultUnit.Name = "lbColdResultUnit"
        Me.lbColdResultUnit.Size = New System.Drawing.Size(18, 13)
        Me.lbColdResultUnit.TabIndex = 46
        Me.lbColdResultUnit.Text = "°C"
        '
        'txtColdResult
        '
        Me.txtColdResult.Location = New System.Drawing.Point(141, 290)
        Me.txtColdResult.Name = "txtColdResult"
        Me.txtColdResult.Size = New System.Drawing.Size(69, 20)
        Me.txtColdResult.TabIndex = 8
        '
        'lbTempContributionUnitCold
        '
        Me.lbTempContributionUnitCold.AutoSize = True
        Me.lbTempContributionUnitCold.Location = New System.Drawing.Point(216, 267)
        Me.lbTempContributionUnitCold.Name = "lbTempContributionUnitCold"
        Me.lbTempContributionUnitCold.Size = New System.Drawing.Size(18, 13)
        Me.lbTempContributionUnitCold.TabIndex = 44
        Me.lbTempContributionUnitCold.Text = "°C"
        '
        'lbFlowRateUnitCold
        '
        Me.lbFlowRateUnitCold.AutoSize = True
        Me.lbFlowRateUnitCold.Location = New System.Drawing.Point(192, 241)
        Me.lbFlowRateUnitCold.Name = "lbFlowRateUnitCold"
        Me.lbFlowRateUnitCold.Size = New System.Drawing.Size(40, 13)
        Me.lbFlowRateUnitCold.TabIndex = 43
        Me.lbFlowRateUnitCold.Text = "kg/min"
        '
        'lbToutUnitCold
        '
        Me.lbToutUnitCold.AutoSize = True
        Me.lbToutUnitCold.Location = New System.Drawing.Point(192, 215)
        Me.lbToutUnitCold.Name = "lbToutUnitCold"
        Me.lbToutUnitCold.Size = New System.Drawing.Size(18, 13)
        Me.lbToutUnitCold.TabIndex = 42
        Me.lbToutUnitCold.Text = "°C"
        '
        'lbTinUnitCold
        '
        Me.lbTinUnitCold.AutoSize = True
        Me.lbTinUnitCold.Location = New System.Drawing.Point(192, 189)
        Me.lbTinUnitCold.Name = "lbTinUnitCold"
        Me.lbTinUnitCold.Size = New System.Drawing.Size(18, 13)
        Me.lbTinUnitCold.TabIndex = 41
        Me.lbTinUnitCold.Text = "°C"
        '
        'lbCpUnitCold
        '
        Me.lbCpUnitCold.AutoSize = True
        Me.lbCpUnitCold.Location = New System.Drawing.Point(156, 127)
        Me.lbCpUnitCold.Name = "lbCpUnitCold"
        Me.lbCpUnitCold.Size = New System.Drawing.Size(46, 13)
        Me.lbCpUnitCold.TabIndex = 39
        Me.lbCpUnitCold.Text = "kJ/kg°C"
        '
        'lbFluidTypeCold
        '
        Me.lbFluidTypeCold.AutoSize = True
        Me.lbFluidTypeCold.Location = New System.Drawing.Point(6, 73)
        Me.lbFluidTypeCold.Name = "lbFluidTypeCold"
        Me.lbFluidTypeCold.Size = New System.Drawing.Size(52, 13)
        Me.lbFluidTypeCold.TabIndex = 38
        Me.lbFluidTypeCold.Text = "Fluid type"
        '
        'lbFluidCold
        '
        Me.lbFluidCold.AutoSize = True
        Me.lbFluidCold.Location = New System.Drawing.Point(6, 100)
        Me.lbFluidCold.Name = "lbFluidCold"
        Me.lbFluidCold.Size = New System.Drawing.Size(29, 13)
        Me.lbFluidCold.TabIndex = 37
        Me.lbFluidCold.Text = "Fluid"
        '
        'lbCpCold
        '
        Me.lbCpCold.AutoSize = True
        Me.lbCpCold.Location = New System.Drawing.Point(6, 127)
        Me.lbCpCold.Name = "lbCpCold"
        Me.lbCpCold.Size = New System.Drawing.Size(69, 13)
        Me.lbCpCold.TabIndex = 36
        Me.lbCpCold.Text = "Specific heat"
        '
        'lbTempContributionCold
        '
        Me.lbTempContributionCold.AutoSize = True
        Me.lbTempContributionCold.Location = New System.Drawing.Point(1, 267)
        Me.lbTempContributionCold.Name = "lbTempContributionCold"
        Me.lbTempContributionCold.Size = New System.Drawing.Size(125, 13)
        Me.lbTempContributionCold.TabIndex = 34
        Me.lbTempContributionCold.Text = "Temperature contribution"
        '
        'lbStreamNameCold
        '
        Me.lbStreamNameCold.AutoSize = True
        Me.lbStreamNameCold.Location = New System.Drawing.Point(6, 22)
        Me.lbStreamNameCold.Name = "lbStreamNameCold"
        Me.lbStreamNameCold.Size = New System.Drawing.Size(69, 13)
        Me.lbStreamNameCold.TabIndex = 33
        Me.lbStreamNameCold.Text = "Stream name"
        '
        'chkTinCold
        '
        Me.chkTinCold.AutoSize = True
        Me.chkTinCold.Location = New System.Drawing.Point(5, 188)
        Me.chkTinCold.Name = "chkTinCold"
        Me.chkTinCold.Size = New System.Drawing.Size(109, 17)
        Me.chkTinCold.TabIndex = 32
        Me.chkTinCold.Text = "Initial temperature"
        Me.chkTinCold.UseVisualStyleBackColor = True
        '
        'chkToutCold
        '
        Me.chkToutCold.AutoSize = True
        Me.chkToutCold.Location = New System.Drawing.Point(5, 214)
        Me.chkToutCold.Name = "chkToutCold"
        Me.chkToutCold.Size = New System.Drawing.Size(107, 17)
        Me.chkToutCold.TabIndex = 31
        Me.chkToutCold.Text = "Final temperature"
        Me.chkToutCold.UseVisualStyleBackColor = True
        '
        'chkFlowRateCold
        '
        Me.chkFlowRateCold.AutoSize = True
        Me.chkFlowRateCold.Location = New System.Drawing.Point(5, 240)
        Me.chkFlowRateCold.Name = "chkFlowRateCold"
        Me.chkFlowRateCold.Size = New System.Drawing.Size(69, 17)
        Me.chkFlowRateCold.TabIndex = 30
        Me.chkFlowRateCold.Text = "Flow rate"
        Me.chkFlowRateCold.UseVisualStyleBackColor = True
        '
        'txtTempContributionCold
        '
        Me.txtTempContributionCold.Location = New System.Drawing.Point(141, 264)
        Me.txtTempContributionCold.Name = "txtTempContributionCold"
        Me.txtTempContributionCold.Size = New System.Drawing.Size(69, 20)
        Me.txtTempContributionCold.TabIndex = 7
        '
        'txtColdStreamName
        '
        Me.txtColdStreamName.Location = New System.Drawing.Point(81, 19)
        Me.txtColdStreamName.Name = "txtColdStreamName"
        Me.txtColdStreamName.Size = New System.Drawing.Size(183, 20)
        Me.txtColdStreamName.TabIndex = 0
        '
        'cboFluidCold
        '
        Me.cboFluidCold.FormattingEnabled = True
        Me.cboFluidCold.Location = New System.Drawing.Point(81, 97)
        Me.cboFluidCold.Name = "cboFluidCold"
        Me.cboFluidCold.Size = New System.Drawing.Size(149, 21)
        Me.cboFluidCold.TabIndex = 2
        '
        'cboFluidTypeCold
        '
        Me.cboFluidTypeCold.FormattingEnabled = True
        Me.cboFluidTypeCold.Location = New System.Drawing.Point(81, 70)
        Me.cboFluidTypeCold.Name = "cboFluidTypeCold"
        Me.cboFluidTypeCold.Size = New System.Drawing.Size(149, 21)
        Me.cboFluidTypeCold.TabIndex = 1
        '
        'txtCpCold
        '
        Me.txtCpCold.Location = New System.Drawing.Point(81, 124)
        Me.txtCpCold.Name = "txtCpCold"
        Me.txtCpCold.Size = New System.Drawing.Size(69, 20)
        Me.txtCpCold.TabIndex = 3
        '
        'txtTinCold
        '
        Me.txtTinCold.Location = New System.Drawing.Point(117, 186)
        Me.txtTinCold.Name = "txtTinCold"
        Me.txtTinCold.Size = New System.Drawing.Size(69, 20)
        Me.txtTinCold.TabIndex = 4
        '
        'txtToutCold
        '
        Me.txtToutCold.Location = New System.Drawing.Point(117, 212)
        Me.txtToutCold.Name = "txtToutCold"
        Me.txtToutCold.Size = New System.Drawing.Size(69, 20)
        Me.txtToutCold.TabIndex = 5
        '
        'txtFlowRateCold
        '
        Me.txtFlowRateCold.Location = New System.Drawing.Point(117, 238)
        Me.txtFlowRateCold.Name = "txtFlowRateCold"
        Me.txtFlowRateCold.Size = New System.Drawing.Size(69, 20)
        Me.txtFlowRateCold.TabIndex = 6
        '
        'lbTinHot
        '
        Me.lbTinHot.Location = New System.Drawing.Point(287, 313)
        Me.lbTinHot.Name = "lbTinHot"
        Me.lbTinHot.Size = New System.Drawing.Size(47, 13)
        Me.lbTinHot.TabIndex = 9
        Me.lbTinHot.Text = "TinHot"
        Me.lbTinHot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameHotSide
        '
        Me.FrameHotSide.Controls.Add(Me.cmdFlashSteamCalculationHot)
        Me.FrameHotSide.Controls.Add(Me.lbTempContributionUnitHot)
        Me.FrameHotSide.Controls.Add(Me.lbFlowRateUnitHot)
        Me.FrameHotSide.Controls.Add(Me.lbToutUnitHot)
        Me.FrameHotSide.Controls.Add(Me.lbTinUnitHot)
        Me.FrameHotSide.Controls.Add(Me.lbSteamPressureUnit)
        Me.FrameHotSide.Controls.Add(Me.lbCpUnitHot)
        Me.FrameHotSide.Controls.Add(Me.lbFluidTypeHot)
        Me.FrameHotSide.Controls.Add(Me.lbFluidHot)
        Me.FrameHotSide.Controls.Add(Me.lbCpHot)
        Me.FrameHotSide.Controls.Add(Me.lbSteamPressure)
        Me.FrameHotSide.Controls.Add(Me.lbTempContributionHot)
        Me.FrameHotSide.Controls.Add(Me.lbStreamNameHot)
        Me.FrameHotSide.Controls.Add(Me.cboFluidHot)
        Me.FrameHotSide.Controls.Add(Me.cboFluidTypeHot)
        Me.FrameHotSide.Controls.Add(Me.chkTinHot)
        Me.FrameHotSide.Controls.Add(Me.chkToutHot)
        Me.FrameHotSide.Controls.Add(Me.chkFlowRateHot)
        Me.FrameHotSide.Controls.Add(Me.txtCpHot)
        Me.FrameHotSide.Controls.Add(Me.txtSteamPressureHot)
        Me.FrameHotSide.Controls.Add(Me.txtTinHot)
        Me.FrameHotSide.Controls.Add(Me.txtToutHot)
        Me.FrameHotSide.Controls.Add(Me.txtFlowRateHot)
        Me.FrameHotSide.Controls.Add(Me.txtTempContributionHot)
        Me.FrameHotSide.Controls.Add(Me.txtHotStreamName)
        Me.FrameHotSide.Location = New System.Drawing.Point(6, 44)
        Me.FrameHotSide.Name = "FrameHotSide"
        Me.FrameHotSide.Size = New System.Drawing.Size(278, 319)
        Me.FrameHotSide.TabIndex = 4
        Me.FrameHotSide.TabStop = False
        '
        'cmdFlashSteamCalculationHot
        '
        Me.cmdFlashSteamCalculationHot.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdFlashSteamCalculationHot.Location = New System.Drawing.Point(109, 164)
        Me.cmdFlashSteamCalculationHot.Name = "cmdFlashSteamCalculationHot"
        Me.cmdFlashSteamCalculationHot.Size = New System.Drawing.Size(153, 23)
        Me.cmdFlashSteamCalculationHot.TabIndex = 36
        Me.cmdFlashSteamCalculationHot.Text = "Flash Steam Calculation"
        Me.cmdFlashSteamCalculationHot.UseVisualStyleBackColor = True
        Me.cmdFlashSteamCalculationHot.Visible = False
        '
        'lbTempContributionUnitHot
        '
        Me.lbTempContributionUnitHot.AutoSize = True
        Me.lbTempContributionUnitHot.Location = New System.Drawing.Point(212, 274)
        Me.lbTempContributionUnitHot.Name = "lbTempContributionUnitHot"
        Me.lbTempContributionUnitHot.Size = New System.Drawing.Size(18, 13)
        Me.lbTempContributionUnitHot.TabIndex = 35
        Me.lbTempContributionUnitHot.Text = "°C"
        '
        'lbFlowRateUnitHot
        '
        Me.lbFlowRateUnitHot.AutoSize = True
        Me.lbFlowRateUnitHot.Location = New System.Drawing.Point(212, 248)
        Me.lbFlowRateUnitHot.Name = "lbFlowRateUnitHot"
        Me.lbFlowRateUnitHot.Size = New System.Drawing.Size(40, 13)
        Me.lbFlowRateUnitHot.TabIndex = 34
        Me.lbFlowRateUnitHot.Text = "kg/min"
        '
        'lbToutUnitHot
        '
        Me.lbToutUnitHot.AutoSize = True
        Me.lbToutUnitHot.Location = New System.Drawing.Point(212, 221)
        Me.lbToutUnitHot.Name = "lbToutUnitHot"
        Me.lbToutUnitHot.Size = New System.Drawing.Size(18, 13)
        Me.lbToutUnitHot.TabIndex = 33
        Me.lbToutUnitHot.Text = "°C"
        '
        'lbTinUnitHot
        '
        Me.lbTinUnitHot.AutoSize = True
        Me.lbTinUnitHot.Location = New System.Drawing.Point(212, 195)
        Me.lbTinUnitHot.Name = "lbTinUnitHot"
        Me.lbTinUnitHot.Size = New System.Drawing.Size(18, 13)
        Me.lbTinUnitHot.TabIndex = 32
        Me.lbTinUnitHot.Text = "°C"
        '
        'lbSteamPressureUnit
        '
        Me.lbSteamPressureUnit.AutoSize = True
        Me.lbSteamPressureUnit.Location = New System.Drawing.Point(197, 141)
        Me.lbSteamPressureUnit.Name = "lbSteamPressureUnit"
        Me.lbSteamPressureUnit.Size = New System.Drawing.Size(32, 13)
        Me.lbSteamPressureUnit.TabIndex = 31
        Me.lbSteamPressureUnit.Text = "psi(g)"
        '
        'lbCpUnitHot
        '
        Me.lbCpUnitHot.AutoSize = True
        Me.lbCpUnitHot.Location = New System.Drawing.Point(183, 112)
        Me.lbCpUnitHot.Name = "lbCpUnitHot"
        Me.lbCpUnitHot.Size = New System.Drawing.Size(46, 13)
        Me.lbCpUnitHot.TabIndex = 30
        Me.lbCpUnitHot.Text = "kJ/kg°C"
        '
        'lbFluidTypeHot
        '
        Me.lbFluidTypeHot.AutoSize = True
        Me.lbFluidTypeHot.Location = New System.Drawing.Point(12, 58)
        Me.lbFluidTypeHot.Name = "lbFluidTypeHot"
        Me.lbFluidTypeHot.Size = New System.Drawing.Size(52, 13)
        Me.lbFluidTypeHot.TabIndex = 29
        Me.lbFluidTypeHot.Text = "Fluid type"
        '
        'lbFluidHot
        '
        Me.lbFluidHot.AutoSize = True
        Me.lbFluidHot.Location = New System.Drawing.Point(12, 85)
        Me.lbFluidHot.Name = "lbFluidHot"
        Me.lbFluidHot.Size = New System.Drawing.Size(29, 13)
        Me.lbFluidHot.TabIndex = 28
        Me.lbFluidHot.Text = "Fluid"
        '
        'lbCpHot
        '
        Me.lbCpHot.AutoSize = True
        Me.lbCpHot.Location = New System.Drawing.Point(12, 112)
        Me.lbCpHot.Name = "lbCpHot"
        Me.lbCpHot.Size = New System.Drawing.Size(69, 13)
        Me.lbCpHot.TabIndex = 27
        Me.lbCpHot.Text = "Specific heat"
        '
        'lbSteamPressure
        '
        Me.lbSteamPressure.AutoSize = True
        Me.lbSteamPressure.Location = New System.Drawing.Point(12, 141)
        Me.lbSteamPressure.Name = "lbSteamPressure"
        Me.lbSteamPressure.Size = New System.Drawing.Size(80, 13)
        Me.lbSteamPressure.TabIndex = 26
        Me.lbSteamPressure.Text = "Steam pressure"
        '
        'lbTempContributionHot
        '
        Me.lbTempContributionHot.AutoSize = True
        Me.lbTempContributionHot.Location = New System.Drawing.Point(6, 274)
        Me.lbTempContributionHot.Name = "lbTempContributionHot"
        Me.lbTempContributionHot.Size = New System.Drawing.Size(125, 13)
        Me.lbTempContributionHot.TabIndex = 25
        Me.lbTempContributionHot.Text = "Temperature contribution"
        '
        'lbStreamNameHot
        '
        Me.lbStreamNameHot.AutoSize = True
        Me.lbStreamNameHot.Location = New System.Drawing.Point(12, 22)
        Me.lbStreamNameHot.Name = "lbStreamNameHot"
        Me.lbStreamNameHot.Size = New System.Drawing.Size(69, 13)
        Me.lbStreamNameHot.TabIndex = 24
        Me.lbStreamNameHot.Text = "Stream name"
        '
        'cboFluidHot
        '
        Me.cboFluidHot.FormattingEnabled = True
        Me.cboFluidHot.Location = New System.Drawing.Point(109, 82)
        Me.cboFluidHot.Name = "cboFluidHot"
        Me.cboFluidHot.Size = New System.Drawing.Size(161, 21)
        Me.cboFluidHot.TabIndex = 2
        '
        'cboFluidTypeHot
        '
        Me.cboFluidTypeHot.FormattingEnabled = True
        Me.cboFluidTypeHot.Location = New System.Drawing.Point(109, 55)
        Me.cboFluidTypeHot.Name = "cboFluidTypeHot"
        Me.cboFluidTypeHot.Size = New System.Drawing.Size(161, 21)
        Me.cboFluidTypeHot.TabIndex = 1
        '
        'chkTinHot
        '
        Me.chkTinHot.AutoSize = True
        Me.chkTinHot.Location = New System.Drawing.Point(9, 195)
        Me.chkTinHot.Name = "chkTinHot"
        Me.chkTinHot.Size = New System.Drawing.Size(109, 17)
        Me.chkTinHot.TabIndex = 19
        Me.chkTinHot.Text = "Initial temperature"
        Me.chkTinHot.UseVisualStyleBackColor = True
        '
        'chkToutHot
        '
        Me.chkToutHot.AutoSize = True
        Me.chkToutHot.Location = New System.Drawing.Point(9, 221)
        Me.chkToutHot.Name = "chkToutHot"
        Me.chkToutHot.Size = New System.Drawing.Size(107, 17)
        Me.chkToutHot.TabIndex = 18
        Me.chkToutHot.Text = "Final temperature"
        Me.chkToutHot.UseVisualStyleBackColor = True
        '
        'chkFlowRateHot
        '
        Me.chkFlowRateHot.AutoSize = True
        Me.chkFlowRateHot.Location = New System.Drawing.Point(9, 247)
        Me.chkFlowRateHot.Name = "chkFlowRateHot"
        Me.chkFlowRateHot.Size = New System.Drawing.Size(69, 17)
        Me.chkFlowRateHot.TabIndex = 17
        Me.chkFlowRateHot.Text = "Flow rate"
        Me.chkFlowRateHot.UseVisualStyleBackColor = True
        '
        'txtCpHot
        '
        Me.txtCpHot.Location = New System.Drawing.Point(109, 109)
        Me.txtCpHot.Name = "txtCpHot"
        Me.txtCpHot.Size = New System.Drawing.Size(69, 20)
        Me.txtCpHot.TabIndex = 3
        '
        'txtSteamPressureHot
        '
        Me.txtSteamPressureHot.Location = New System.Drawing.Point(109, 138)
        Me.txtSteamPressureHot.Name = "txtSteamPressureHot"
        Me.txtSteamPressureHot.Size = New System.Drawing.Size(69, 20)
        Me.txtSteamPressureHot.TabIndex = 4
        '
        'txtTinHot
        '
        Me.txtTinHot.Location = New System.Drawing.Point(137, 193)
        Me.txtTinHot.Name = "txtTinHot"
        Me.txtTinHot.Size = New System.Drawing.Size(69, 20)
        Me.txtTinHot.TabIndex = 5
        '
        'txtToutHot
        '
        Me.txtToutHot.Location = New System.Drawing.Point(137, 219)
        Me.txtToutHot.Name = "txtToutHot"
        Me.txtToutHot.Size = New System.Drawing.Size(69, 20)
        Me.txtToutHot.TabIndex = 6
        '
        'txtFlowRateHot
        '
        Me.txtFlowRateHot.Location = New System.Drawing.Point(137, 245)
        Me.txtFlowRateHot.Name = "txtFlowRateHot"
        Me.txtFlowRateHot.Size = New System.Drawing.Size(69, 20)
        Me.txtFlowRateHot.TabIndex = 7
        '
        'txtTempContributionHot
        '
        Me.txtTempContributionHot.Location = New System.Drawing.Point(137, 271)
        Me.txtTempContributionHot.Name = "txtTempContributionHot"
        Me.txtTempContributionHot.Size = New System.Drawing.Size(69, 20)
        Me.txtTempContributionHot.TabIndex = 8
        '
        'txtHotStreamName
        '
        Me.txtHotStreamName.Location = New System.Drawing.Point(87, 19)
        Me.txtHotStreamName.Name = "txtHotStreamName"
        Me.txtHotStreamName.Size = New System.Drawing.Size(183, 20)
        Me.txtHotStreamName.TabIndex = 0
        '
        'cmdDeleteHeatExchanger
        '
        Me.cmdDeleteHeatExchanger.Location = New System.Drawing.Point(488, 16)
        Me.cmdDeleteHeatExchanger.Name = "cmdDeleteHeatExchanger"
        Me.cmdDeleteHeatExchanger.Size = New System.Drawing.Size(75, 23)
        Me.cmdDeleteHeatExchanger.TabIndex = 3
        Me.cmdDeleteHeatExchanger.UseVisualStyleBackColor = True
        Me.cmdDeleteHeatExchanger.Visible = False
        '
        'lbToutHot
        '
        Me.lbToutHot.Location = New System.Drawing.Point(287, 144)
        Me.lbToutHot.Name = "lbToutHot"
        Me.lbToutHot.Size = New System.Drawing.Size(47, 13)
        Me.lbToutHot.TabIndex = 8
        Me.lbToutHot.Text = "ToutHot"
        Me.lbToutHot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdNewHeatExchanger
        '
        Me.cmdNewHeatExchanger.Location = New System.Drawing.Point(363, 16)
        Me.cmdNewHeatExchanger.Name = "cmdNewHeatExchanger"
        Me.cmdNewHeatExchanger.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewHeatExchanger.TabIndex = 2
        Me.cmdNewHeatExchanger.UseVisualStyleBackColor = True
        Me.cmdNewHeatExchanger.Visible = False
        '
        'cboHeatExchanger
        '
        Me.cboHeatExchanger.FormattingEnabled = True
        Me.cboHeatExchanger.Location = New System.Drawing.Point(662, 20)
        Me.cboHeatExchanger.Name = "cboHeatExchanger"
        Me.cboHeatExchanger.Size = New System.Drawing.Size(190, 21)
        Me.cboHeatExchanger.TabIndex = 1
        Me.cboHeatExchanger.Visible = False
        '
        'lbTinCold
        '
        Me.lbTinCold.Location = New System.Drawing.Point(287, 123)
        Me.lbTinCold.Name = "lbTinCold"
        Me.lbTinCold.Size = New System.Drawing.Size(47, 13)
        Me.lbTinCold.TabIndex = 7
        Me.lbTinCold.Text = "TinCold"
        Me.lbTinCold.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbHeatExchanger
        '
        Me.lbHeatExchanger.AutoSize = True
        Me.lbHeatExchanger.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbHeatExchanger.Location = New System.Drawing.Point(6, 16)
        Me.lbHeatExchanger.Name = "lbHeatExchanger"
        Me.lbHeatExchanger.Size = New System.Drawing.Size(198, 19)
        Me.lbHeatExchanger.TabIndex = 0
        Me.lbHeatExchanger.Text = "Heat exchanger details"
        '
        'lblError
        '
        Me.lblError.Location = New System.Drawing.Point(20, 525)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(100, 23)
        Me.lblError.TabIndex = 5
        '
        'lblWarning
        '
        Me.lblWarning.Location = New System.Drawing.Point(118, 525)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(100, 23)
        Me.lblWarning.TabIndex = 6
        '
        'FrameUnmatchStream
        '
        Me.FrameUnmatchStream.Controls.Add(Me.cmdOptions)
        Me.FrameUnmatchStream.Controls.Add(Me.cmdStream)
        Me.FrameUnmatchStream.Controls.Add(Me.cmdFlashSteamCalculation)
        Me.FrameUnmatchStream.Controls.Add(Me.cmdHeatExchanger)
        Me.FrameUnmatchStream.Controls.Add(Me.cmdUnmatchStreamBackModuleGlobal)
        Me.FrameUnmatchStream.Controls.Add(Me.txtOther)
        Me.FrameUnmatchStream.Controls.Add(Me.lbDutyUnmatchUnit)
        Me.FrameUnmatchStream.Controls.Add(Me.lbFluidType)
        Me.FrameUnmatchStream.Controls.Add(Me.cmdSaveStream)
        Me.FrameUnmatchStream.Controls.Add(Me.cboFluid)
        Me.FrameUnmatchStream.Controls.Add(Me.cboFluidType)
        Me.FrameUnmatchStream.Controls.Add(Me.txtDutyUnmatch)
        Me.FrameUnmatchStream.Controls.Add(Me.txtTempContribution)
        Me.FrameUnmatchStream.Controls.Add(Me.txtWeeks)
        Me.FrameUnmatchStream.Controls.Add(Me.txtDays)
        Me.FrameUnmatchStream.Controls.Add(Me.txtHours)
        Me.FrameUnmatchStream.Controls.Add(Me.txtFlowRate)
        Me.FrameUnmatchStream.Controls.Add(Me.txtTout)
        Me.FrameUnmatchStream.Controls.Add(Me.txtTin)
        Me.FrameUnmatchStream.Controls.Add(Me.txtCp)
        Me.FrameUnmatchStream.Controls.Add(Me.lbCpUnit)
        Me.FrameUnmatchStream.Controls.Add(Me.lbTinUnit)
        Me.FrameUnmatchStream.Controls.Add(Me.lbToutUnit)
        Me.FrameUnmatchStream.Controls.Add(Me.lbFlowRateUnit)
        Me.FrameUnmatchStream.Controls.Add(Me.lbOperatingUnit1)
        Me.FrameUnmatchStream.Controls.Add(Me.lbOperatingUnit2)
        Me.FrameUnmatchStream.Controls.Add(Me.lbOperatingUnit3)
        Me.FrameUnmatchStream.Controls.Add(Me.lblXDegreeCelsius)
        Me.FrameUnmatchStream.Controls.Add(Me.lbTempContribution)
        Me.FrameUnmatchStream.Controls.Add(Me.lbFlowRate)
        Me.FrameUnmatchStream.Controls.Add(Me.lbTin)
        Me.FrameUnmatchStream.Controls.Add(Me.lbDutyUnmatch)
        Me.FrameUnmatchStream.Controls.Add(Me.lbOperating)
        Me.FrameUnmatchStream.Controls.Add(Me.lbTout)
        Me.FrameUnmatchStream.Controls.Add(Me.lbCp)
        Me.FrameUnmatchStream.Controls.Add(Me.lbFluid)
        Me.FrameUnmatchStream.Controls.Add(Me.radioMethod2Unmatch)
        Me.FrameUnmatchStream.Controls.Add(Me.radioMethod1Unmatch)
        Me.FrameUnmatchStream.Controls.Add(Me.cmdDeleteStream)
        Me.FrameUnmatchStream.Controls.Add(Me.cmdNewStream)
        Me.FrameUnmatchStream.Controls.Add(Me.cboStream)
        Me.FrameUnmatchStream.Controls.Add(Me.lbStream)
        Me.FrameUnmatchStream.Location = New System.Drawing.Point(12, 32)
        Me.FrameUnmatchStream.Name = "FrameUnmatchStream"
        Me.FrameUnmatchStream.Size = New System.Drawing.Size(904, 425)
        Me.FrameUnmatchStream.TabIndex = 7
        Me.FrameUnmatchStream.TabStop = False
        Me.FrameUnmatchStream.Visible = False
        '
        'cmdFlashSteamCalculation
        '
        Me.cmdFlashSteamCalculation.Location = New System.Drawing.Point(609, 98)
        Me.cmdFlashSteamCalculation.Name = "cmdFlashSteamCalculation"
        Me.cmdFlashSteamCalculation.Size = New System.Drawing.Size(128, 23)
        Me.cmdFlashSteamCalculation.TabIndex = 39
        Me.cmdFlashSteamCalculation.Text = "Flash Steam Calculation"
        Me.cmdFlashSteamCalculation.UseVisualStyleBackColor = True
        '
        'cmdUnmatchStreamBackModuleGlobal
        '
        Me.cmdUnmatchStreamBackModuleGlobal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdUnmatchStreamBackModuleGlobal.Location = New System.Drawing.Point(550, 396)
        Me.cmdUnmatchStreamBackModuleGlobal.Name = "cmdUnmatchStreamBackModuleGlobal"
        Me.cmdUnmatchStreamBackModuleGlobal.Size = New System.Drawing.Size(168, 23)
        Me.cmdUnmatchStreamBackModuleGlobal.TabIndex = 38
        Me.cmdUnmatchStreamBackModuleGlobal.Text = "Return to Analysis Module"
        Me.cmdUnmatchStreamBackModuleGlobal.UseVisualStyleBackColor = True
        '
        'txtOther
        '
        Me.txtOther.Location = New System.Drawing.Point(609, 128)
        Me.txtOther.Name = "txtOther"
        Me.txtOther.Size = New System.Drawing.Size(100, 20)
        Me.txtOther.TabIndex = 37
        '
        'lbDutyUnmatchUnit
        '
        Me.lbDutyUnmatchUnit.AutoSize = True
        Me.lbDutyUnmatchUnit.Location = New System.Drawing.Point(518, 375)
        Me.lbDutyUnmatchUnit.Name = "lbDutyUnmatchUnit"
        Me.lbDutyUnmatchUnit.Size = New System.Drawing.Size(24, 13)
        Me.lbDutyUnmatchUnit.TabIndex = 36
        Me.lbDutyUnmatchUnit.Text = "kW"
        '
        'lbFluidType
        '
        Me.lbFluidType.AutoSize = True
        Me.lbFluidType.Location = New System.Drawing.Point(262, 103)
        Me.lbFluidType.Name = "lbFluidType"
        Me.lbFluidType.Size = New System.Drawing.Size(0, 13)
        Me.lbFluidType.TabIndex = 35
        '
        'cmdSaveStream
        '
        Me.cmdSaveStream.Location = New System.Drawing.Point(364, 396)
        Me.cmdSaveStream.Name = "cmdSaveStream"
        Me.cmdSaveStream.Size = New System.Drawing.Size(168, 23)
        Me.cmdSaveStream.TabIndex = 11
        Me.cmdSaveStream.UseVisualStyleBackColor = True
        '
        'cboFluid
        '
        Me.cboFluid.FormattingEnabled = True
        Me.cboFluid.Location = New System.Drawing.Point(409, 127)
        Me.cboFluid.Name = "cboFluid"
        Me.cboFluid.Size = New System.Drawing.Size(168, 21)
        Me.cboFluid.TabIndex = 1
        '
        'cboFluidType
        '
        Me.cboFluidType.FormattingEnabled = True
        Me.cboFluidType.Location = New System.Drawing.Point(410, 100)
        Me.cboFluidType.Name = "cboFluidType"
        Me.cboFluidType.Size = New System.Drawing.Size(167, 21)
        Me.cboFluidType.TabIndex = 0
        '
        'txtDutyUnmatch
        '
        Me.txtDutyUnmatch.Location = New System.Drawing.Point(410, 372)
        Me.txtDutyUnmatch.Name = "txtDutyUnmatch"
        Me.txtDutyUnmatch.Size = New System.Drawing.Size(100, 20)
        Me.txtDutyUnmatch.TabIndex = 10
        '
        'txtTempContribution
        '
        Me.txtTempContribution.Location = New System.Drawing.Point(410, 343)
        Me.txtTempContribution.Name = "txtTempContribution"
        Me.txtTempContribution.Size = New System.Drawing.Size(100, 20)
        Me.txtTempContribution.TabIndex = 9
        '
        'txtWeeks
        '
        Me.txtWeeks.Location = New System.Drawing.Point(410, 314)
        Me.txtWeeks.Name = "txtWeeks"
        Me.txtWeeks.Size = New System.Drawing.Size(100, 20)
        Me.txtWeeks.TabIndex = 8
        '
        'txtDays
        '
        Me.txtDays.Location = New System.Drawing.Point(410, 288)
        Me.txtDays.Name = "txtDays"
        Me.txtDays.Size = New System.Drawing.Size(100, 20)
        Me.txtDays.TabIndex = 7
        '
        'txtHours
        '
        Me.txtHours.Location = New System.Drawing.Point(410, 262)
        Me.txtHours.Name = "txtHours"
        Me.txtHours.Size = New System.Drawing.Size(100, 20)
        Me.txtHours.TabIndex = 6
        '
        'txtFlowRate
        '
        Me.txtFlowRate.Location = New System.Drawing.Point(410, 236)
        Me.txtFlowRate.Name = "txtFlowRate"
        Me.txtFlowRate.Size = New System.Drawing.Size(100, 20)
        Me.txtFlowRate.TabIndex = 5
        '
        'txtTout
        '
        Me.txtTout.Location = New System.Drawing.Point(410, 210)
        Me.txtTout.Name = "txtTout"
        Me.txtTout.Size = New System.Drawing.Size(100, 20)
        Me.txtTout.TabIndex = 4
        '
        'txtTin
        '
        Me.txtTin.Location = New System.Drawing.Point(410, 184)
        Me.txtTin.Name = "txtTin"
        Me.txtTin.Size = New System.Drawing.Size(100, 20)
        Me.txtTin.TabIndex = 3
        '
        'txtCp
        '
        Me.txtCp.Location = New System.Drawing.Point(409, 154)
        Me.txtCp.Name = "txtCp"
        Me.txtCp.Size = New System.Drawing.Size(100, 20)
        Me.txtCp.TabIndex = 2
        '
        'lbCpUnit
        '
        Me.lbCpUnit.AutoSize = True
        Me.lbCpUnit.Location = New System.Drawing.Point(518, 157)
        Me.lbCpUnit.Name = "lbCpUnit"
        Me.lbCpUnit.Size = New System.Drawing.Size(52, 13)
        Me.lbCpUnit.TabIndex = 22
        Me.lbCpUnit.Text = " kJ/kg ºC"
        '
        'lbTinUnit
        '
        Me.lbTinUnit.AutoSize = True
        Me.lbTinUnit.Location = New System.Drawing.Point(518, 187)
        Me.lbTinUnit.Name = "lbTinUnit"
        Me.lbTinUnit.Size = New System.Drawing.Size(18, 13)
        Me.lbTinUnit.TabIndex = 21
        Me.lbTinUnit.Text = "°C"
        '
        'lbToutUnit
        '
        Me.lbToutUnit.AutoSize = True
        Me.lbToutUnit.Location = New System.Drawing.Point(518, 213)
        Me.lbToutUnit.Name = "lbToutUnit"
        Me.lbToutUnit.Size = New System.Drawing.Size(18, 13)
        Me.lbToutUnit.TabIndex = 20
        Me.lbToutUnit.Text = "°C"
        '
        'lbFlowRateUnit
        '
        Me.lbFlowRateUnit.AutoSize = True
        Me.lbFlowRateUnit.Location = New System.Drawing.Point(518, 239)
        Me.lbFlowRateUnit.Name = "lbFlowRateUnit"
        Me.lbFlowRateUnit.Size = New System.Drawing.Size(40, 13)
        Me.lbFlowRateUnit.TabIndex = 19
        Me.lbFlowRateUnit.Text = "kg/min"
        '
        'lbOperatingUnit1
        '
        Me.lbOperatingUnit1.AutoSize = True
        Me.lbOperatingUnit1.Location = New System.Drawing.Point(518, 265)
        Me.lbOperatingUnit1.Name = "lbOperatingUnit1"
        Me.lbOperatingUnit1.Size = New System.Drawing.Size(0, 13)
        Me.lbOperatingUnit1.TabIndex = 18
        '
        'lbOperatingUnit2
        '
        Me.lbOperatingUnit2.AutoSize = True
        Me.lbOperatingUnit2.Location = New System.Drawing.Point(518, 291)
        Me.lbOperatingUnit2.Name = "lbOperatingUnit2"
        Me.lbOperatingUnit2.Size = New System.Drawing.Size(0, 13)
        Me.lbOperatingUnit2.TabIndex = 17
        '
        'lbOperatingUnit3
        '
        Me.lbOperatingUnit3.AutoSize = True
        Me.lbOperatingUnit3.Location = New System.Drawing.Point(518, 317)
        Me.lbOperatingUnit3.Name = "lbOperatingUnit3"
        Me.lbOperatingUnit3.Size = New System.Drawing.Size(0, 13)
        Me.lbOperatingUnit3.TabIndex = 16
        '
        'lblXDegreeCelsius
        '
        Me.lblXDegreeCelsius.Location = New System.Drawing.Point(518, 346)
        Me.lblXDegreeCelsius.Name = "lblXDegreeCelsius"
        Me.lblXDegreeCelsius.Size = New System.Drawing.Size(100, 23)
        Me.lblXDegreeCelsius.TabIndex = 15
        '
        'lbTempContribution
        '
        Me.lbTempContribution.AutoSize = True
        Me.lbTempContribution.Location = New System.Drawing.Point(262, 346)
        Me.lbTempContribution.Name = "lbTempContribution"
        Me.lbTempContribution.Size = New System.Drawing.Size(0, 13)
        Me.lbTempContribution.TabIndex = 13
        '
        'lbFlowRate
        '
        Me.lbFlowRate.AutoSize = True
        Me.lbFlowRate.Location = New System.Drawing.Point(262, 239)
        Me.lbFlowRate.Name = "lbFlowRate"
        Me.lbFlowRate.Size = New System.Drawing.Size(0, 13)
        Me.lbFlowRate.TabIndex = 12
        '
        'lbTin
        '
        Me.lbTin.AutoSize = True
        Me.lbTin.Location = New System.Drawing.Point(262, 187)
        Me.lbTin.Name = "lbTin"
        Me.lbTin.Size = New System.Drawing.Size(0, 13)
        Me.lbTin.TabIndex = 11
        '
        'lbDutyUnmatch
        '
        Me.lbDutyUnmatch.AutoSize = True
        Me.lbDutyUnmatch.Location = New System.Drawing.Point(262, 375)
        Me.lbDutyUnmatch.Name = "lbDutyUnmatch"
        Me.lbDutyUnmatch.Size = New System.Drawing.Size(0, 13)
        Me.lbDutyUnmatch.TabIndex = 10
        '
        'lbOperating
        '
        Me.lbOperating.AutoSize = True
        Me.lbOperating.Location = New System.Drawing.Point(262, 265)
        Me.lbOperating.Name = "lbOperating"
        Me.lbOperating.Size = New System.Drawing.Size(0, 13)
        Me.lbOperating.TabIndex = 9
        '
        'lbTout
        '
        Me.lbTout.AutoSize = True
        Me.lbTout.Location = New System.Drawing.Point(262, 213)
        Me.lbTout.Name = "lbTout"
        Me.lbTout.Size = New System.Drawing.Size(0, 13)
        Me.lbTout.TabIndex = 8
        '
        'lbCp
        '
        Me.lbCp.AutoSize = True
        Me.lbCp.Location = New System.Drawing.Point(262, 157)
        Me.lbCp.Name = "lbCp"
        Me.lbCp.Size = New System.Drawing.Size(0, 13)
        Me.lbCp.TabIndex = 7
        '
        'lbFluid
        '
        Me.lbFluid.AutoSize = True
        Me.lbFluid.Location = New System.Drawing.Point(262, 130)
        Me.lbFluid.Name = "lbFluid"
        Me.lbFluid.Size = New System.Drawing.Size(0, 13)
        Me.lbFluid.TabIndex = 6
        '
        'radioMethod2Unmatch
        '
        Me.radioMethod2Unmatch.Location = New System.Drawing.Point(482, 65)
        Me.radioMethod2Unmatch.Name = "radioMethod2Unmatch"
        Me.radioMethod2Unmatch.Size = New System.Drawing.Size(104, 24)
        Me.radioMethod2Unmatch.TabIndex = 5
        Me.radioMethod2Unmatch.TabStop = True
        Me.radioMethod2Unmatch.UseVisualStyleBackColor = True
        '
        'radioMethod1Unmatch
        '
        Me.radioMethod1Unmatch.Location = New System.Drawing.Point(337, 65)
        Me.radioMethod1Unmatch.Name = "radioMethod1Unmatch"
        Me.radioMethod1Unmatch.Size = New System.Drawing.Size(104, 24)
        Me.radioMethod1Unmatch.TabIndex = 4
        Me.radioMethod1Unmatch.TabStop = True
        Me.radioMethod1Unmatch.UseVisualStyleBackColor = True
        '
        'cmdDeleteStream
        '
        Me.cmdDeleteStream.Location = New System.Drawing.Point(482, 15)
        Me.cmdDeleteStream.Name = "cmdDeleteStream"
        Me.cmdDeleteStream.Size = New System.Drawing.Size(95, 23)
        Me.cmdDeleteStream.TabIndex = 3
        Me.cmdDeleteStream.UseVisualStyleBackColor = True
        '
        'cmdNewStream
        '
        Me.cmdNewStream.Location = New System.Drawing.Point(363, 15)
        Me.cmdNewStream.Name = "cmdNewStream"
        Me.cmdNewStream.Size = New System.Drawing.Size(95, 23)
        Me.cmdNewStream.TabIndex = 2
        Me.cmdNewStream.UseVisualStyleBackColor = True
        '
        'cboStream
        '
        Me.cboStream.FormattingEnabled = True
        Me.cboStream.Location = New System.Drawing.Point(115, 17)
        Me.cboStream.Name = "cboStream"
        Me.cboStream.Size = New System.Drawing.Size(208, 21)
        Me.cboStream.TabIndex = 1
        '
        'lbStream
        '
        Me.lbStream.AutoSize = True
        Me.lbStream.Location = New System.Drawing.Point(34, 20)
        Me.lbStream.Name = "lbStream"
        Me.lbStream.Size = New System.Drawing.Size(0, 13)
        Me.lbStream.TabIndex = 0
        '
        'lbCommentaires
        '
        Me.lbCommentaires.Location = New System.Drawing.Point(12, 542)
        Me.lbCommentaires.Name = "lbCommentaires"
        Me.lbCommentaires.Size = New System.Drawing.Size(981, 97)
        Me.lbCommentaires.TabIndex = 9
        Me.lbCommentaires.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "warning.jpg")
        Me.ImageList1.Images.SetKeyName(1, "comments.gif")
        Me.ImageList1.Images.SetKeyName(2, "error.gif")
        '
        'lbCommentairesEquipments
        '
        Me.lbCommentairesEquipments.AutoSize = True
        Me.lbCommentairesEquipments.Location = New System.Drawing.Point(586, 542)
        Me.lbCommentairesEquipments.Name = "lbCommentairesEquipments"
        Me.lbCommentairesEquipments.Size = New System.Drawing.Size(0, 13)
        Me.lbCommentairesEquipments.TabIndex = 10
        Me.lbCommentairesEquipments.Visible = False
        '
        'lbCommentairesComments
        '
        Me.lbCommentairesComments.AutoSize = True
        Me.lbCommentairesComments.Location = New System.Drawing.Point(586, 566)
        Me.lbCommentairesComments.Name = "lbCommentairesComments"
        Me.lbCommentairesComments.Size = New System.Drawing.Size(0, 13)
        Me.lbCommentairesComments.TabIndex = 11
        Me.lbCommentairesComments.Visible = False
        '
        'lbProcessLiquidStream
        '
        Me.lbProcessLiquidStream.AutoSize = True
        Me.lbProcessLiquidStream.Location = New System.Drawing.Point(12, 526)
        Me.lbProcessLiquidStream.Name = "lbProcessLiquidStream"
        Me.lbProcessLiquidStream.Size = New System.Drawing.Size(0, 13)
        Me.lbProcessLiquidStream.TabIndex = 12
        Me.lbProcessLiquidStream.Visible = False
        '
        'lbProcessGasStream
        '
        Me.lbProcessGasStream.AutoSize = True
        Me.lbProcessGasStream.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbProcessGasStream.Location = New System.Drawing.Point(12, 553)
        Me.lbProcessGasStream.Name = "lbProcessGasStream"
        Me.lbProcessGasStream.Size = New System.Drawing.Size(0, 13)
        Me.lbProcessGasStream.TabIndex = 13
        Me.lbProcessGasStream.Visible = False
        '
        'lbUtilityStream
        '
        Me.lbUtilityStream.AutoSize = True
        Me.lbUtilityStream.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbUtilityStream.Location = New System.Drawing.Point(12, 581)
        Me.lbUtilityStream.Name = "lbUtilityStream"
        Me.lbUtilityStream.Size = New System.Drawing.Size(0, 13)
        Me.lbUtilityStream.TabIndex = 14
        Me.lbUtilityStream.Visible = False
        '
        'cmdOptions
        '
        Me.cmdOptions.Location = New System.Drawing.Point(232, 15)
        Me.cmdOptions.Name = "cmdOptions"
        Me.cmdOptions.Size = New System.Drawing.Size(103, 23)
        Me.cmdOptions.TabIndex = 17
        Me.cmdOptions.Text = "Options"
        Me.cmdOptions.UseVisualStyleBackColor = True
        Me.cmdOptions.Visible = False
        '
        'cmdStream
        '
        Me.cmdStream.Location = New System.Drawing.Point(121, 15)
        Me.cmdStream.Name = "cmdStream"
        Me.cmdStream.Size = New System.Drawing.Size(103, 23)
        Me.cmdStream.TabIndex = 16
        Me.cmdStream.Text = "Unmatched stream"
        Me.cmdStream.UseVisualStyleBackColor = True
        Me.cmdStream.Visible = False
        '
        'cmdHeatExchanger
        '
        Me.cmdHeatExchanger.Location = New System.Drawing.Point(12, 15)
        Me.cmdHeatExchanger.Name = "cmdHeatExchanger"
        Me.cmdHeatExchanger.Size = New System.Drawing.Size(103, 23)
        Me.cmdHeatExchanger.TabIndex = 15
        Me.cmdHeatExchanger.Text = "Heat exchanger"
        Me.cmdHeatExchanger.UseVisualStyleBackColor = True
        Me.cmdHeatExchanger.Visible = False
        '
        'frmProcessStreamManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(923, 469)
        Me.Controls.Add(Me.lbUtilityStream)
        Me.Controls.Add(Me.FrameHeatExchanger)
        Me.Controls.Add(Me.lbProcessGasStream)
        Me.Controls.Add(Me.lbProcessLiquidStream)
        Me.Controls.Add(Me.lbCommentairesComments)
        Me.Controls.Add(Me.lbCommentairesEquipments)
        Me.Controls.Add(Me.lbCommentaires)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.FrameUnmatchStream)
        Me.Name = "frmProcessStreamManagement"
        Me.FrameHeatExchanger.ResumeLayout(False)
        Me.FrameHeatExchanger.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameColdSide.ResumeLayout(False)
        Me.FrameColdSide.PerformLayout()
        Me.FrameHotSide.ResumeLayout(False)
        Me.FrameHotSide.PerformLayout()
        Me.FrameUnmatchStream.ResumeLayout(False)
        Me.FrameUnmatchStream.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FrameHeatExchanger As System.Windows.Forms.GroupBox
    Friend WithEvents cboHeatExchanger As System.Windows.Forms.ComboBox
    Friend WithEvents lbHeatExchanger As System.Windows.Forms.Label
    Friend WithEvents FrameColdSide As System.Windows.Forms.GroupBox
    Friend WithEvents FrameHotSide As System.Windows.Forms.GroupBox
    Friend WithEvents lbToutCold As System.Windows.Forms.Label
    Friend WithEvents lbTinHot As System.Windows.Forms.Label
    Friend WithEvents lbToutHot As System.Windows.Forms.Label
    Friend WithEvents lbTinCold As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBalance As System.Windows.Forms.Button
    Friend WithEvents radioMethod2 As System.Windows.Forms.RadioButton
    Friend WithEvents radioMethod1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtLMTD As System.Windows.Forms.TextBox
    Friend WithEvents txtDuty As System.Windows.Forms.TextBox
    Friend WithEvents cboFluidHot As System.Windows.Forms.ComboBox
    Friend WithEvents cboFluidTypeCold As System.Windows.Forms.ComboBox
    Friend WithEvents cboFluidCold As System.Windows.Forms.ComboBox
    Friend WithEvents cboFluidTypeHot As System.Windows.Forms.ComboBox
    Friend WithEvents chkTinHot As System.Windows.Forms.CheckBox
    Friend WithEvents chkToutHot As System.Windows.Forms.CheckBox
    Friend WithEvents chkFlowRateHot As System.Windows.Forms.CheckBox
    Friend WithEvents chkDuty As System.Windows.Forms.CheckBox
    Friend WithEvents txtCpHot As System.Windows.Forms.TextBox
    Friend WithEvents txtSteamPressureHot As System.Windows.Forms.TextBox
    Friend WithEvents txtCpCold As System.Windows.Forms.TextBox
    Friend WithEvents txtTinHot As System.Windows.Forms.TextBox
    Friend WithEvents txtToutHot As System.Windows.Forms.TextBox
    Friend WithEvents txtFlowRateHot As System.Windows.Forms.TextBox
    Friend WithEvents txtTinCold As System.Windows.Forms.TextBox
    Friend WithEvents txtToutCold As System.Windows.Forms.TextBox
    Friend WithEvents txtFlowRateCold As System.Windows.Forms.TextBox
    Friend WithEvents txtTempContributionHot As System.Windows.Forms.TextBox
    Friend WithEvents txtColdStreamName As System.Windows.Forms.TextBox
    Friend WithEvents txtHotStreamName As System.Windows.Forms.TextBox
    Friend WithEvents txtTempContributionCold As System.Windows.Forms.TextBox
    Friend WithEvents lbTempContributionUnitHot As System.Windows.Forms.Label
    Friend WithEvents lbFlowRateUnitHot As System.Windows.Forms.Label
    Friend WithEvents lbToutUnitHot As System.Windows.Forms.Label
    Friend WithEvents lbTinUnitHot As System.Windows.Forms.Label
    Friend WithEvents lbSteamPressureUnit As System.Windows.Forms.Label
    Friend WithEvents lbCpUnitHot As System.Windows.Forms.Label
    Friend WithEvents lbFluidTypeHot As System.Windows.Forms.Label
    Friend WithEvents lbFluidHot As System.Windows.Forms.Label
    Friend WithEvents lbCpHot As System.Windows.Forms.Label
    Friend WithEvents lbSteamPressure As System.Windows.Forms.Label
    Friend WithEvents lbTempContributionHot As System.Windows.Forms.Label
    Friend WithEvents lbStreamNameHot As System.Windows.Forms.Label
    Friend WithEvents lbTempContributionUnitCold As System.Windows.Forms.Label
    Friend WithEvents lbFlowRateUnitCold As System.Windows.Forms.Label
    Friend WithEvents lbToutUnitCold As System.Windows.Forms.Label
    Friend WithEvents lbTinUnitCold As System.Windows.Forms.Label
    Friend WithEvents lbCpUnitCold As System.Windows.Forms.Label
    Friend WithEvents lbFluidTypeCold As System.Windows.Forms.Label
    Friend WithEvents lbFluidCold As System.Windows.Forms.Label
    Friend WithEvents lbCpCold As System.Windows.Forms.Label
    Friend WithEvents lbTempContributionCold As System.Windows.Forms.Label
    Friend WithEvents lbStreamNameCold As System.Windows.Forms.Label
    Friend WithEvents chkTinCold As System.Windows.Forms.CheckBox
    Friend WithEvents chkToutCold As System.Windows.Forms.CheckBox
    Friend WithEvents chkFlowRateCold As System.Windows.Forms.CheckBox
    Friend WithEvents lbDutyUnit As System.Windows.Forms.Label
    Friend WithEvents lbLMTDUnit As System.Windows.Forms.Label
    Friend WithEvents lbLMTD As System.Windows.Forms.Label
    Friend WithEvents lbColdResultUnit As System.Windows.Forms.Label
    Friend WithEvents txtColdResult As System.Windows.Forms.TextBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents FrameUnmatchStream As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSaveStream As System.Windows.Forms.Button
    Friend WithEvents cboFluid As System.Windows.Forms.ComboBox
    Friend WithEvents cboFluidType As System.Windows.Forms.ComboBox
    Friend WithEvents txtDutyUnmatch As System.Windows.Forms.TextBox
    Friend WithEvents txtTempContribution As System.Windows.Forms.TextBox
    Friend WithEvents txtWeeks As System.Windows.Forms.TextBox
    Friend WithEvents txtDays As System.Windows.Forms.TextBox
    Friend WithEvents txtHours As System.Windows.Forms.TextBox
    Friend WithEvents txtFlowRate As System.Windows.Forms.TextBox
    Friend WithEvents txtTout As System.Windows.Forms.TextBox
    Friend WithEvents txtTin As System.Windows.Forms.TextBox
    Friend WithEvents txtCp As System.Windows.Forms.TextBox
    Friend WithEvents lbCpUnit As System.Windows.Forms.Label
    Friend WithEvents lbTinUnit As System.Windows.Forms.Label
    Friend WithEvents lbToutUnit As System.Windows.Forms.Label
    Friend WithEvents lbFlowRateUnit As System.Windows.Forms.Label
    Friend WithEvents lbOperatingUnit1 As System.Windows.Forms.Label
    Friend WithEvents lbOperatingUnit2 As System.Windows.Forms.Label
    Friend WithEvents lbOperatingUnit3 As System.Windows.Forms.Label
    Friend WithEvents lblXDegreeCelsius As System.Windows.Forms.Label
    Friend WithEvents lbTempContribution As System.Windows.Forms.Label
    Friend WithEvents lbFlowRate As System.Windows.Forms.Label
    Friend WithEvents lbTin As System.Windows.Forms.Label
    Friend WithEvents lbDutyUnmatch As System.Windows.Forms.Label
    Friend WithEvents lbOperating As System.Windows.Forms.Label
    Friend WithEvents lbTout As System.Windows.Forms.Label
    Friend WithEvents lbCp As System.Windows.Forms.Label
    Friend WithEvents lbFluid As System.Windows.Forms.Label
    Friend WithEvents radioMethod2Unmatch As System.Windows.Forms.RadioButton
    Friend WithEvents radioMethod1Unmatch As System.Windows.Forms.RadioButton
    Friend WithEvents cmdDeleteStream As System.Windows.Forms.Button
    Friend WithEvents cmdNewStream As System.Windows.Forms.Button
    Friend WithEvents cboStream As System.Windows.Forms.ComboBox
    Friend WithEvents lbStream As System.Windows.Forms.Label
    Friend WithEvents lbFluidType As System.Windows.Forms.Label
    Friend WithEvents lbCommentaires As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lbColdResult As System.Windows.Forms.Label
    Friend WithEvents lbDutyUnmatchUnit As System.Windows.Forms.Label
    Friend WithEvents lbBalanceSave As System.Windows.Forms.Label
    Friend WithEvents lbCommentairesEquipments As System.Windows.Forms.Label
    Friend WithEvents lbCommentairesComments As System.Windows.Forms.Label
    Friend WithEvents lbProcessLiquidStream As System.Windows.Forms.Label
    Friend WithEvents lbProcessGasStream As System.Windows.Forms.Label
    Friend WithEvents lbUtilityStream As System.Windows.Forms.Label
    Friend WithEvents txtOther As System.Windows.Forms.TextBox
    Friend WithEvents cmdUnmatchStreamBackModuleGlobal As Button
    Friend WithEvents cmdHeatExchangerBackModuleGlobal As Button
    Friend WithEvents cmdFlashSteamCalculation As Button
    Friend WithEvents cmdFlashSteamCalculationCold As System.Windows.Forms.Button
    Friend WithEvents cmdFlashSteamCalculationHot As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteHeatExchanger As System.Windows.Forms.Button
    Friend WithEvents cmdNewHeatExchanger As System.Windows.Forms.Button
    Friend WithEvents lblExchangerName As Label
    Friend WithEvents cmdOptions As Button
    Friend WithEvents cmdStream As Button
    Friend WithEvents cmdHeatExchanger As Button
End Class
