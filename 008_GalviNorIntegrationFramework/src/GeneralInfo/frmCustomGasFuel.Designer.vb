Namespace GeneralInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomGasFuel
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPrototype = New System.Windows.Forms.Label()
        Me.cboPrototype = New System.Windows.Forms.ComboBox()
        Me.lblXName = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblXTotal = New System.Windows.Forms.Label()
        Me.txtO2 = New System.Windows.Forms.TextBox()
        Me.lblXO2 = New System.Windows.Forms.Label()
        Me.txtH2O = New System.Windows.Forms.TextBox()
        Me.lblXH2O = New System.Windows.Forms.Label()
        Me.txtH2S = New System.Windows.Forms.TextBox()
        Me.lblXH2S = New System.Windows.Forms.Label()
        Me.txtH2 = New System.Windows.Forms.TextBox()
        Me.lblXH2 = New System.Windows.Forms.Label()
        Me.txtSO2 = New System.Windows.Forms.TextBox()
        Me.lblXSO2 = New System.Windows.Forms.Label()
        Me.txtCO2 = New System.Windows.Forms.TextBox()
        Me.lblXCO2 = New System.Windows.Forms.Label()
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.lblXCO = New System.Windows.Forms.Label()
        Me.txtNH3 = New System.Windows.Forms.TextBox()
        Me.lblXNH3 = New System.Windows.Forms.Label()
        Me.txtN2 = New System.Windows.Forms.TextBox()
        Me.lblXN2 = New System.Windows.Forms.Label()
        Me.txtC10H8 = New System.Windows.Forms.TextBox()
        Me.lblXC10H8 = New System.Windows.Forms.Label()
        Me.txtC8H10 = New System.Windows.Forms.TextBox()
        Me.lblXC8H10 = New System.Windows.Forms.Label()
        Me.txtC7H8 = New System.Windows.Forms.TextBox()
        Me.lblXC7H8 = New System.Windows.Forms.Label()
        Me.txtC6H14 = New System.Windows.Forms.TextBox()
        Me.lblXC6H14 = New System.Windows.Forms.Label()
        Me.txtC6H6 = New System.Windows.Forms.TextBox()
        Me.lblXC6H6 = New System.Windows.Forms.Label()
        Me.txtC5H12 = New System.Windows.Forms.TextBox()
        Me.lblXC5H12 = New System.Windows.Forms.Label()
        Me.txtC4H10 = New System.Windows.Forms.TextBox()
        Me.lblXC4H10 = New System.Windows.Forms.Label()
        Me.txtC4H8 = New System.Windows.Forms.TextBox()
        Me.lblXC4H8 = New System.Windows.Forms.Label()
        Me.txtC3H8 = New System.Windows.Forms.TextBox()
        Me.lblXC3H8 = New System.Windows.Forms.Label()
        Me.txtC3H6 = New System.Windows.Forms.TextBox()
        Me.lblXC3H6 = New System.Windows.Forms.Label()
        Me.txtC2H6 = New System.Windows.Forms.TextBox()
        Me.lblXC2H6 = New System.Windows.Forms.Label()
        Me.txtC2H4 = New System.Windows.Forms.TextBox()
        Me.lblXC2H4 = New System.Windows.Forms.Label()
        Me.txtC2H2 = New System.Windows.Forms.TextBox()
        Me.lblXC2H2 = New System.Windows.Forms.Label()
        Me.txtCH4 = New System.Windows.Forms.TextBox()
        Me.lblXCH4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboCO2Unit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.chkCustomCarbon = New System.Windows.Forms.CheckBox()
        Me.txtCarbon = New System.Windows.Forms.TextBox()
        Me.lblXCarbonEmission = New System.Windows.Forms.Label()
        Me.lblCarbonEmission = New System.Windows.Forms.Label()
        Me.chkCustomLHV = New System.Windows.Forms.CheckBox()
        Me.chkCustomHHV = New System.Windows.Forms.CheckBox()
        Me.chkCustomDensity = New System.Windows.Forms.CheckBox()
        Me.lblLHVCalculated = New System.Windows.Forms.Label()
        Me.lblXLHVCalculated = New System.Windows.Forms.Label()
        Me.cboLHVUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.txtLHV = New System.Windows.Forms.TextBox()
        Me.lblHHVCalculated = New System.Windows.Forms.Label()
        Me.lblXHHVCalculated = New System.Windows.Forms.Label()
        Me.cboHHVUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.txtHHV = New System.Windows.Forms.TextBox()
        Me.lblDensityCalculated = New System.Windows.Forms.Label()
        Me.lblXDensityCalculated = New System.Windows.Forms.Label()
        Me.cboDensityUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.txtDensity = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdOK = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.radioOrderHydrocarbon = New System.Windows.Forms.RadioButton()
        Me.radioOrderAlphabetical = New System.Windows.Forms.RadioButton()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXCost = New System.Windows.Forms.Label()
        Me.txtCost = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPrototype
        '
        Me.lblPrototype.AutoSize = True
        Me.lblPrototype.Location = New System.Drawing.Point(20, 14)
        Me.lblPrototype.Name = "lblPrototype"
        Me.lblPrototype.Size = New System.Drawing.Size(56, 13)
        Me.lblPrototype.TabIndex = 0
        Me.lblPrototype.Text = "Model fuel"
        '
        'cboPrototype
        '
        Me.cboPrototype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrototype.FormattingEnabled = True
        Me.cboPrototype.Location = New System.Drawing.Point(203, 11)
        Me.cboPrototype.Name = "cboPrototype"
        Me.cboPrototype.Size = New System.Drawing.Size(212, 21)
        Me.cboPrototype.TabIndex = 1
        '
        'lblXName
        '
        Me.lblXName.AutoSize = True
        Me.lblXName.Location = New System.Drawing.Point(20, 41)
        Me.lblXName.Name = "lblXName"
        Me.lblXName.Size = New System.Drawing.Size(35, 13)
        Me.lblXName.TabIndex = 2
        Me.lblXName.Text = "Name"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lblTotal)
        Me.GroupBox1.Controls.Add(Me.lblXTotal)
        Me.GroupBox1.Controls.Add(Me.txtO2)
        Me.GroupBox1.Controls.Add(Me.lblXO2)
        Me.GroupBox1.Controls.Add(Me.txtH2O)
        Me.GroupBox1.Controls.Add(Me.lblXH2O)
        Me.GroupBox1.Controls.Add(Me.txtH2S)
        Me.GroupBox1.Controls.Add(Me.lblXH2S)
        Me.GroupBox1.Controls.Add(Me.txtH2)
        Me.GroupBox1.Controls.Add(Me.lblXH2)
        Me.GroupBox1.Controls.Add(Me.txtSO2)
        Me.GroupBox1.Controls.Add(Me.lblXSO2)
        Me.GroupBox1.Controls.Add(Me.txtCO2)
        Me.GroupBox1.Controls.Add(Me.lblXCO2)
        Me.GroupBox1.Controls.Add(Me.txtCO)
        Me.GroupBox1.Controls.Add(Me.lblXCO)
        Me.GroupBox1.Controls.Add(Me.txtNH3)
        Me.GroupBox1.Controls.Add(Me.lblXNH3)
        Me.GroupBox1.Controls.Add(Me.txtN2)
        Me.GroupBox1.Controls.Add(Me.lblXN2)
        Me.GroupBox1.Controls.Add(Me.txtC10H8)
        Me.GroupBox1.Controls.Add(Me.lblXC10H8)
        Me.GroupBox1.Controls.Add(Me.txtC8H10)
        Me.GroupBox1.Controls.Add(Me.lblXC8H10)
        Me.GroupBox1.Controls.Add(Me.txtC7H8)
        Me.GroupBox1.Controls.Add(Me.lblXC7H8)
        Me.GroupBox1.Controls.Add(Me.txtC6H14)
        Me.GroupBox1.Controls.Add(Me.lblXC6H14)
        Me.GroupBox1.Controls.Add(Me.txtC6H6)
        Me.GroupBox1.Controls.Add(Me.lblXC6H6)
        Me.GroupBox1.Controls.Add(Me.txtC5H12)
        Me.GroupBox1.Controls.Add(Me.lblXC5H12)
        Me.GroupBox1.Controls.Add(Me.txtC4H10)
        Me.GroupBox1.Controls.Add(Me.lblXC4H10)
        Me.GroupBox1.Controls.Add(Me.txtC4H8)
        Me.GroupBox1.Controls.Add(Me.lblXC4H8)
        Me.GroupBox1.Controls.Add(Me.txtC3H8)
        Me.GroupBox1.Controls.Add(Me.lblXC3H8)
        Me.GroupBox1.Controls.Add(Me.txtC3H6)
        Me.GroupBox1.Controls.Add(Me.lblXC3H6)
        Me.GroupBox1.Controls.Add(Me.txtC2H6)
        Me.GroupBox1.Controls.Add(Me.lblXC2H6)
        Me.GroupBox1.Controls.Add(Me.txtC2H4)
        Me.GroupBox1.Controls.Add(Me.lblXC2H4)
        Me.GroupBox1.Controls.Add(Me.txtC2H2)
        Me.GroupBox1.Controls.Add(Me.lblXC2H2)
        Me.GroupBox1.Controls.Add(Me.txtCH4)
        Me.GroupBox1.Controls.Add(Me.lblXCH4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 101)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(415, 340)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Composition (% by volume)"
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(354, 311)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(49, 16)
        Me.lblTotal.TabIndex = 47
        Me.lblTotal.Text = " 0"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblXTotal
        '
        Me.lblXTotal.Location = New System.Drawing.Point(205, 312)
        Me.lblXTotal.Name = "lblXTotal"
        Me.lblXTotal.Size = New System.Drawing.Size(120, 15)
        Me.lblXTotal.TabIndex = 46
        Me.lblXTotal.Text = "Total"
        '
        'txtO2
        '
        Me.txtO2.Location = New System.Drawing.Point(357, 283)
        Me.txtO2.Name = "txtO2"
        Me.txtO2.Size = New System.Drawing.Size(46, 20)
        Me.txtO2.TabIndex = 45
        Me.txtO2.Text = "0"
        '
        'lblXO2
        '
        Me.lblXO2.Location = New System.Drawing.Point(205, 286)
        Me.lblXO2.Name = "lblXO2"
        Me.lblXO2.Size = New System.Drawing.Size(120, 15)
        Me.lblXO2.TabIndex = 44
        Me.lblXO2.Text = "Oxygen (O2)"
        '
        'txtH2O
        '
        Me.txtH2O.Location = New System.Drawing.Point(357, 257)
        Me.txtH2O.Name = "txtH2O"
        Me.txtH2O.Size = New System.Drawing.Size(46, 20)
        Me.txtH2O.TabIndex = 43
        Me.txtH2O.Text = "0"
        '
        'lblXH2O
        '
        Me.lblXH2O.Location = New System.Drawing.Point(205, 260)
        Me.lblXH2O.Name = "lblXH2O"
        Me.lblXH2O.Size = New System.Drawing.Size(120, 15)
        Me.lblXH2O.TabIndex = 42
        Me.lblXH2O.Text = "Water vapor (H2O)"
        '
        'txtH2S
        '
        Me.txtH2S.Location = New System.Drawing.Point(357, 231)
        Me.txtH2S.Name = "txtH2S"
        Me.txtH2S.Size = New System.Drawing.Size(46, 20)
        Me.txtH2S.TabIndex = 41
        Me.txtH2S.Text = "0"
        '
        'lblXH2S
        '
        Me.lblXH2S.Location = New System.Drawing.Point(205, 234)
        Me.lblXH2S.Name = "lblXH2S"
        Me.lblXH2S.Size = New System.Drawing.Size(146, 17)
        Me.lblXH2S.TabIndex = 40
        Me.lblXH2S.Text = "Hydrogen sulphide (H2S)"
        '
        'txtH2
        '
        Me.txtH2.Location = New System.Drawing.Point(357, 205)
        Me.txtH2.Name = "txtH2"
        Me.txtH2.Size = New System.Drawing.Size(46, 20)
        Me.txtH2.TabIndex = 39
        Me.txtH2.Text = "0"
        '
        'lblXH2
        '
        Me.lblXH2.Location = New System.Drawing.Point(205, 208)
        Me.lblXH2.Name = "lblXH2"
        Me.lblXH2.Size = New System.Drawing.Size(120, 15)
        Me.lblXH2.TabIndex = 38
        Me.lblXH2.Text = "Hydrogen (H2)"
        '
        'txtSO2
        '
        Me.txtSO2.Location = New System.Drawing.Point(357, 179)
        Me.txtSO2.Name = "txtSO2"
        Me.txtSO2.Size = New System.Drawing.Size(46, 20)
        Me.txtSO2.TabIndex = 37
        Me.txtSO2.Text = "0"
        '
        'lblXSO2
        '
        Me.lblXSO2.AutoSize = True
        Me.lblXSO2.Location = New System.Drawing.Point(205, 182)
        Me.lblXSO2.Name = "lblXSO2"
        Me.lblXSO2.Size = New System.Drawing.Size(109, 13)
        Me.lblXSO2.TabIndex = 36
        Me.lblXSO2.Text = "Sulphur dioxide (SO2)"
        '
        'txtCO2
        '
        Me.txtCO2.Location = New System.Drawing.Point(357, 153)
        Me.txtCO2.Name = "txtCO2"
        Me.txtCO2.Size = New System.Drawing.Size(46, 20)
        Me.txtCO2.TabIndex = 35
        Me.txtCO2.Text = "0"
        '
        'lblXCO2
        '
        Me.lblXCO2.Location = New System.Drawing.Point(205, 156)
        Me.lblXCO2.Name = "lblXCO2"
        Me.lblXCO2.Size = New System.Drawing.Size(146, 14)
        Me.lblXCO2.TabIndex = 34
        Me.lblXCO2.Text = "Carbon dioxide (CO2)"
        '
        'txtCO
        '
        Me.txtCO.Location = New System.Drawing.Point(357, 127)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.Size = New System.Drawing.Size(46, 20)
        Me.txtCO.TabIndex = 33
        Me.txtCO.Text = "0"
        '
        'lblXCO
        '
        Me.lblXCO.Location = New System.Drawing.Point(205, 130)
        Me.lblXCO.Name = "lblXCO"
        Me.lblXCO.Size = New System.Drawing.Size(146, 17)
        Me.lblXCO.TabIndex = 32
        Me.lblXCO.Text = "Carbon monoxide (CO)"
        '
        'txtNH3
        '
        Me.txtNH3.Location = New System.Drawing.Point(357, 101)
        Me.txtNH3.Name = "txtNH3"
        Me.txtNH3.Size = New System.Drawing.Size(46, 20)
        Me.txtNH3.TabIndex = 31
        Me.txtNH3.Text = "0"
        '
        'lblXNH3
        '
        Me.lblXNH3.Location = New System.Drawing.Point(205, 104)
        Me.lblXNH3.Name = "lblXNH3"
        Me.lblXNH3.Size = New System.Drawing.Size(120, 15)
        Me.lblXNH3.TabIndex = 30
        Me.lblXNH3.Text = "Ammonia (NH3)"
        '
        'txtN2
        '
        Me.txtN2.Location = New System.Drawing.Point(357, 75)
        Me.txtN2.Name = "txtN2"
        Me.txtN2.Size = New System.Drawing.Size(46, 20)
        Me.txtN2.TabIndex = 29
        Me.txtN2.Text = "0"
        '
        'lblXN2
        '
        Me.lblXN2.Location = New System.Drawing.Point(205, 78)
        Me.lblXN2.Name = "lblXN2"
        Me.lblXN2.Size = New System.Drawing.Size(120, 15)
        Me.lblXN2.TabIndex = 28
        Me.lblXN2.Text = "Nitrogen (N2)"
        '
        'txtC10H8
        '
        Me.txtC10H8.Location = New System.Drawing.Point(357, 49)
        Me.txtC10H8.Name = "txtC10H8"
        Me.txtC10H8.Size = New System.Drawing.Size(46, 20)
        Me.txtC10H8.TabIndex = 27
        Me.txtC10H8.Text = "0"
        '
        'lblXC10H8
        '
        Me.lblXC10H8.Location = New System.Drawing.Point(205, 52)
        Me.lblXC10H8.Name = "lblXC10H8"
        Me.lblXC10H8.Size = New System.Drawing.Size(120, 15)
        Me.lblXC10H8.TabIndex = 26
        Me.lblXC10H8.Text = "Naphtalene (C10H8)"
        '
        'txtC8H10
        '
        Me.txtC8H10.Location = New System.Drawing.Point(357, 23)
        Me.txtC8H10.Name = "txtC8H10"
        Me.txtC8H10.Size = New System.Drawing.Size(46, 20)
        Me.txtC8H10.TabIndex = 25
        Me.txtC8H10.Text = "0"
        '
        'lblXC8H10
        '
        Me.lblXC8H10.Location = New System.Drawing.Point(205, 26)
        Me.lblXC8H10.Name = "lblXC8H10"
        Me.lblXC8H10.Size = New System.Drawing.Size(120, 15)
        Me.lblXC8H10.TabIndex = 24
        Me.lblXC8H10.Text = "Xylene (C8H10)"
        '
        'txtC7H8
        '
        Me.txtC7H8.Location = New System.Drawing.Point(144, 307)
        Me.txtC7H8.Name = "txtC7H8"
        Me.txtC7H8.Size = New System.Drawing.Size(46, 20)
        Me.txtC7H8.TabIndex = 23
        Me.txtC7H8.Text = "0"
        '
        'lblXC7H8
        '
        Me.lblXC7H8.Location = New System.Drawing.Point(10, 312)
        Me.lblXC7H8.Name = "lblXC7H8"
        Me.lblXC7H8.Size = New System.Drawing.Size(98, 15)
        Me.lblXC7H8.TabIndex = 22
        Me.lblXC7H8.Text = "Toluene (C7H8)"
        '
        'txtC6H14
        '
        Me.txtC6H14.Location = New System.Drawing.Point(144, 281)
        Me.txtC6H14.Name = "txtC6H14"
        Me.txtC6H14.Size = New System.Drawing.Size(46, 20)
        Me.txtC6H14.TabIndex = 21
        Me.txtC6H14.Text = "0"
        '
        'lblXC6H14
        '
        Me.lblXC6H14.Location = New System.Drawing.Point(10, 286)
        Me.lblXC6H14.Name = "lblXC6H14"
        Me.lblXC6H14.Size = New System.Drawing.Size(98, 15)
        Me.lblXC6H14.TabIndex = 20
        Me.lblXC6H14.Text = "Hexane (C6H14)"
        '
        'txtC6H6
        '
        Me.txtC6H6.Location = New System.Drawing.Point(144, 255)
        Me.txtC6H6.Name = "txtC6H6"
        Me.txtC6H6.Size = New System.Drawing.Size(46, 20)
        Me.txtC6H6.TabIndex = 19
        Me.txtC6H6.Text = "0"
        '
        'lblXC6H6
        '
        Me.lblXC6H6.Location = New System.Drawing.Point(10, 260)
        Me.lblXC6H6.Name = "lblXC6H6"
        Me.lblXC6H6.Size = New System.Drawing.Size(98, 15)
        Me.lblXC6H6.TabIndex = 18
        Me.lblXC6H6.Text = "Benzene (C6H6)"
        '
        'txtC5H12
        '
        Me.txtC5H12.Location = New System.Drawing.Point(144, 229)
        Me.txtC5H12.Name = "txtC5H12"
        Me.txtC5H12.Size = New System.Drawing.Size(46, 20)
        Me.txtC5H12.TabIndex = 17
        Me.txtC5H12.Text = "0"
        '
        'lblXC5H12
        '
        Me.lblXC5H12.Location = New System.Drawing.Point(10, 234)
        Me.lblXC5H12.Name = "lblXC5H12"
        Me.lblXC5H12.Size = New System.Drawing.Size(98, 15)
        Me.lblXC5H12.TabIndex = 16
        Me.lblXC5H12.Text = "Pentane (C5H12)"
        '
        'txtC4H10
        '
        Me.txtC4H10.Location = New System.Drawing.Point(144, 203)
        Me.txtC4H10.Name = "txtC4H10"
        Me.txtC4H10.Size = New System.Drawing.Size(46, 20)
        Me.txtC4H10.TabIndex = 15
        Me.txtC4H10.Text = "0"
        '
        'lblXC4H10
        '
        Me.lblXC4H10.Location = New System.Drawing.Point(10, 208)
        Me.lblXC4H10.Name = "lblXC4H10"
        Me.lblXC4H10.Size = New System.Drawing.Size(98, 15)
        Me.lblXC4H10.TabIndex = 14
        Me.lblXC4H10.Text = "Butane (C4H10)"
        '
        'txtC4H8
        '
        Me.txtC4H8.Location = New System.Drawing.Point(144, 177)
        Me.txtC4H8.Name = "txtC4H8"
        Me.txtC4H8.Size = New System.Drawing.Size(46, 20)
        Me.txtC4H8.TabIndex = 13
        Me.txtC4H8.Text = "0"
        '
        'lblXC4H8
        '
        Me.lblXC4H8.Location = New System.Drawing.Point(10, 182)
        Me.lblXC4H8.Name = "lblXC4H8"
        Me.lblXC4H8.Size = New System.Drawing.Size(98, 15)
        Me.lblXC4H8.TabIndex = 12
        Me.lblXC4H8.Text = "1-Butene (C4H8)"
        '
        'txtC3H8
        '
        Me.txtC3H8.Location = New System.Drawing.Point(144, 151)
        Me.txtC3H8.Name = "txtC3H8"
        Me.txtC3H8.Size = New System.Drawing.Size(46, 20)
        Me.txtC3H8.TabIndex = 11
        Me.txtC3H8.Text = "0"
        '
        'lblXC3H8
        '
        Me.lblXC3H8.Location = New System.Drawing.Point(10, 156)
        Me.lblXC3H8.Name = "lblXC3H8"
        Me.lblXC3H8.Size = New System.Drawing.Size(98, 15)
        Me.lblXC3H8.TabIndex = 10
        Me.lblXC3H8.Text = "Propane (C3H8)"
        '
        'txtC3H6
        '
        Me.txtC3H6.Location = New System.Drawing.Point(144, 125)
        Me.txtC3H6.Name = "txtC3H6"
        Me.txtC3H6.Size = New System.Drawing.Size(46, 20)
        Me.txtC3H6.TabIndex = 9
        Me.txtC3H6.Text = "0"
        '
        'lblXC3H6
        '
        Me.lblXC3H6.Location = New System.Drawing.Point(10, 130)
        Me.lblXC3H6.Name = "lblXC3H6"
        Me.lblXC3H6.Size = New System.Drawing.Size(98, 15)
        Me.lblXC3H6.TabIndex = 8
        Me.lblXC3H6.Text = "Propylene (C3H6)"
        '
        'txtC2H6
        '
        Me.txtC2H6.Location = New System.Drawing.Point(144, 99)
        Me.txtC2H6.Name = "txtC2H6"
        Me.txtC2H6.Size = New System.Drawing.Size(46, 20)
        Me.txtC2H6.TabIndex = 7
        Me.txtC2H6.Text = "0"
        '
        'lblXC2H6
        '
        Me.lblXC2H6.Location = New System.Drawing.Point(10, 104)
        Me.lblXC2H6.Name = "lblXC2H6"
        Me.lblXC2H6.Size = New System.Drawing.Size(98, 15)
        Me.lblXC2H6.TabIndex = 6
        Me.lblXC2H6.Text = "Ethane (C2H6)"
        '
        'txtC2H4
        '
        Me.txtC2H4.Location = New System.Drawing.Point(144, 73)
        Me.txtC2H4.Name = "txtC2H4"
        Me.txtC2H4.Size = New System.Drawing.Size(46, 20)
        Me.txtC2H4.TabIndex = 5
        Me.txtC2H4.Text = "0"
        '
        'lblXC2H4
        '
        Me.lblXC2H4.Location = New System.Drawing.Point(10, 78)
        Me.lblXC2H4.Name = "lblXC2H4"
        Me.lblXC2H4.Size = New System.Drawing.Size(98, 15)
        Me.lblXC2H4.TabIndex = 4
        Me.lblXC2H4.Text = "Ethylene (C2H4)"
        '
        'txtC2H2
        '
        Me.txtC2H2.Location = New System.Drawing.Point(144, 47)
        Me.txtC2H2.Name = "txtC2H2"
        Me.txtC2H2.Size = New System.Drawing.Size(46, 20)
        Me.txtC2H2.TabIndex = 3
        Me.txtC2H2.Text = "0"
        '
        'lblXC2H2
        '
        Me.lblXC2H2.Location = New System.Drawing.Point(10, 52)
        Me.lblXC2H2.Name = "lblXC2H2"
        Me.lblXC2H2.Size = New System.Drawing.Size(108, 15)
        Me.lblXC2H2.TabIndex = 2
        Me.lblXC2H2.Text = "Acethylene (C2H2)"
        '
        'txtCH4
        '
        Me.txtCH4.Location = New System.Drawing.Point(144, 21)
        Me.txtCH4.Name = "txtCH4"
        Me.txtCH4.Size = New System.Drawing.Size(46, 20)
        Me.txtCH4.TabIndex = 1
        Me.txtCH4.Text = "0"
        '
        'lblXCH4
        '
        Me.lblXCH4.Location = New System.Drawing.Point(10, 26)
        Me.lblXCH4.Name = "lblXCH4"
        Me.lblXCH4.Size = New System.Drawing.Size(98, 15)
        Me.lblXCH4.TabIndex = 0
        Me.lblXCH4.Text = "Methane (CH4)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cboCO2Unit)
        Me.GroupBox2.Controls.Add(Me.chkCustomCarbon)
        Me.GroupBox2.Controls.Add(Me.txtCarbon)
        Me.GroupBox2.Controls.Add(Me.lblXCarbonEmission)
        Me.GroupBox2.Controls.Add(Me.lblCarbonEmission)
        Me.GroupBox2.Controls.Add(Me.chkCustomLHV)
        Me.GroupBox2.Controls.Add(Me.chkCustomHHV)
        Me.GroupBox2.Controls.Add(Me.chkCustomDensity)
        Me.GroupBox2.Controls.Add(Me.lblLHVCalculated)
        Me.GroupBox2.Controls.Add(Me.lblXLHVCalculated)
        Me.GroupBox2.Controls.Add(Me.cboLHVUnit)
        Me.GroupBox2.Controls.Add(Me.txtLHV)
        Me.GroupBox2.Controls.Add(Me.lblHHVCalculated)
        Me.GroupBox2.Controls.Add(Me.lblXHHVCalculated)
        Me.GroupBox2.Controls.Add(Me.cboHHVUnit)
        Me.GroupBox2.Controls.Add(Me.txtHHV)
        Me.GroupBox2.Controls.Add(Me.lblDensityCalculated)
        Me.GroupBox2.Controls.Add(Me.lblXDensityCalculated)
        Me.GroupBox2.Controls.Add(Me.cboDensityUnit)
        Me.GroupBox2.Controls.Add(Me.txtDensity)
        Me.GroupBox2.Location = New System.Drawing.Point(433, 101)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(241, 340)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Properties"
        '
        'cboCO2Unit
        '
        Me.cboCO2Unit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboCO2Unit.ConserveDefaultValue = False
        Me.cboCO2Unit.DefaultValue = "kJ/kg"
        Me.cboCO2Unit.IgnoreComboBox = False
        Me.cboCO2Unit.Location = New System.Drawing.Point(13, 286)
        Me.cboCO2Unit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboCO2Unit.MinimumSize = New System.Drawing.Size(85, 21)
        Me.cboCO2Unit.Name = "cboCO2Unit"
        Me.cboCO2Unit.ReadOnly = False
        Me.cboCO2Unit.Size = New System.Drawing.Size(85, 21)
        Me.cboCO2Unit.TabIndex = 16
        Me.cboCO2Unit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkCustomCarbon
        '
        Me.chkCustomCarbon.AutoSize = True
        Me.chkCustomCarbon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomCarbon.Location = New System.Drawing.Point(8, 313)
        Me.chkCustomCarbon.Name = "chkCustomCarbon"
        Me.chkCustomCarbon.Size = New System.Drawing.Size(111, 17)
        Me.chkCustomCarbon.TabIndex = 18
        Me.chkCustomCarbon.Text = "Use custom value"
        Me.chkCustomCarbon.UseVisualStyleBackColor = True
        '
        'txtCarbon
        '
        Me.txtCarbon.Location = New System.Drawing.Point(188, 311)
        Me.txtCarbon.Name = "txtCarbon"
        Me.txtCarbon.Size = New System.Drawing.Size(46, 20)
        Me.txtCarbon.TabIndex = 19
        Me.txtCarbon.Text = "0"
        '
        'lblXCarbonEmission
        '
        Me.lblXCarbonEmission.AutoSize = True
        Me.lblXCarbonEmission.BackColor = System.Drawing.Color.Transparent
        Me.lblXCarbonEmission.Location = New System.Drawing.Point(10, 264)
        Me.lblXCarbonEmission.Name = "lblXCarbonEmission"
        Me.lblXCarbonEmission.Size = New System.Drawing.Size(120, 13)
        Me.lblXCarbonEmission.TabIndex = 15
        Me.lblXCarbonEmission.Text = "Carbon dioxide emission"
        '
        'lblCarbonEmission
        '
        Me.lblCarbonEmission.AutoSize = True
        Me.lblCarbonEmission.BackColor = System.Drawing.Color.Transparent
        Me.lblCarbonEmission.Location = New System.Drawing.Point(188, 290)
        Me.lblCarbonEmission.Name = "lblCarbonEmission"
        Me.lblCarbonEmission.Size = New System.Drawing.Size(13, 13)
        Me.lblCarbonEmission.TabIndex = 17
        Me.lblCarbonEmission.Text = "0"
        '
        'chkCustomLHV
        '
        Me.chkCustomLHV.AutoSize = True
        Me.chkCustomLHV.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomLHV.Location = New System.Drawing.Point(9, 231)
        Me.chkCustomLHV.Name = "chkCustomLHV"
        Me.chkCustomLHV.Size = New System.Drawing.Size(111, 17)
        Me.chkCustomLHV.TabIndex = 13
        Me.chkCustomLHV.Text = "Use custom value"
        Me.chkCustomLHV.UseVisualStyleBackColor = True
        '
        'chkCustomHHV
        '
        Me.chkCustomHHV.AutoSize = True
        Me.chkCustomHHV.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomHHV.Location = New System.Drawing.Point(9, 153)
        Me.chkCustomHHV.Name = "chkCustomHHV"
        Me.chkCustomHHV.Size = New System.Drawing.Size(111, 17)
        Me.chkCustomHHV.TabIndex = 8
        Me.chkCustomHHV.Text = "Use custom value"
        Me.chkCustomHHV.UseVisualStyleBackColor = True
        '
        'chkCustomDensity
        '
        Me.chkCustomDensity.AutoSize = True
        Me.chkCustomDensity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomDensity.Location = New System.Drawing.Point(9, 79)
        Me.chkCustomDensity.Name = "chkCustomDensity"
        Me.chkCustomDensity.Size = New System.Drawing.Size(111, 17)
        Me.chkCustomDensity.TabIndex = 3
        Me.chkCustomDensity.Text = "Use custom value"
        Me.chkCustomDensity.UseVisualStyleBackColor = True
        '
        'lblLHVCalculated
        '
        Me.lblLHVCalculated.Location = New System.Drawing.Point(185, 208)
        Me.lblLHVCalculated.Name = "lblLHVCalculated"
        Me.lblLHVCalculated.Size = New System.Drawing.Size(50, 15)
        Me.lblLHVCalculated.TabIndex = 12
        Me.lblLHVCalculated.Text = " 0"
        '
        'lblXLHVCalculated
        '
        Me.lblXLHVCalculated.Location = New System.Drawing.Point(10, 183)
        Me.lblXLHVCalculated.Name = "lblXLHVCalculated"
        Me.lblXLHVCalculated.Size = New System.Drawing.Size(223, 16)
        Me.lblXLHVCalculated.TabIndex = 10
        Me.lblXLHVCalculated.Text = "Lower heating value (LHV)"
        '
        'cboLHVUnit
        '
        Me.cboLHVUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboLHVUnit.ConserveDefaultValue = False
        Me.cboLHVUnit.DefaultValue = "kJ/kg"
        Me.cboLHVUnit.IgnoreComboBox = False
        Me.cboLHVUnit.Location = New System.Drawing.Point(13, 205)
        Me.cboLHVUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboLHVUnit.MinimumSize = New System.Drawing.Size(61, 21)
        Me.cboLHVUnit.Name = "cboLHVUnit"
        Me.cboLHVUnit.ReadOnly = False
        Me.cboLHVUnit.Size = New System.Drawing.Size(61, 21)
        Me.cboLHVUnit.TabIndex = 11
        Me.cboLHVUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLHV
        '
        Me.txtLHV.Location = New System.Drawing.Point(188, 229)
        Me.txtLHV.Name = "txtLHV"
        Me.txtLHV.Size = New System.Drawing.Size(46, 20)
        Me.txtLHV.TabIndex = 14
        Me.txtLHV.Text = "0"
        '
        'lblHHVCalculated
        '
        Me.lblHHVCalculated.Location = New System.Drawing.Point(185, 130)
        Me.lblHHVCalculated.Name = "lblHHVCalculated"
        Me.lblHHVCalculated.Size = New System.Drawing.Size(50, 15)
        Me.lblHHVCalculated.TabIndex = 7
        Me.lblHHVCalculated.Text = " 0"
        '
        'lblXHHVCalculated
        '
        Me.lblXHHVCalculated.Location = New System.Drawing.Point(10, 106)
        Me.lblXHHVCalculated.Name = "lblXHHVCalculated"
        Me.lblXHHVCalculated.Size = New System.Drawing.Size(223, 15)
        Me.lblXHHVCalculated.TabIndex = 5
        Me.lblXHHVCalculated.Text = "Higher heating value (HHV)"
        '
        'cboHHVUnit
        '
        Me.cboHHVUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboHHVUnit.ConserveDefaultValue = False
        Me.cboHHVUnit.DefaultValue = "kJ/kg"
        Me.cboHHVUnit.IgnoreComboBox = False
        Me.cboHHVUnit.Location = New System.Drawing.Point(13, 128)
        Me.cboHHVUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboHHVUnit.MinimumSize = New System.Drawing.Size(61, 21)
        Me.cboHHVUnit.Name = "cboHHVUnit"
        Me.cboHHVUnit.ReadOnly = False
        Me.cboHHVUnit.Size = New System.Drawing.Size(61, 21)
        Me.cboHHVUnit.TabIndex = 6
        Me.cboHHVUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHHV
        '
        Me.txtHHV.Location = New System.Drawing.Point(188, 151)
        Me.txtHHV.Name = "txtHHV"
        Me.txtHHV.Size = New System.Drawing.Size(46, 20)
        Me.txtHHV.TabIndex = 9
        Me.txtHHV.Text = "0"
        '
        'lblDensityCalculated
        '
        Me.lblDensityCalculated.Location = New System.Drawing.Point(185, 54)
        Me.lblDensityCalculated.Name = "lblDensityCalculated"
        Me.lblDensityCalculated.Size = New System.Drawing.Size(50, 15)
        Me.lblDensityCalculated.TabIndex = 2
        Me.lblDensityCalculated.Text = " 0"
        '
        'lblXDensityCalculated
        '
        Me.lblXDensityCalculated.AutoSize = True
        Me.lblXDensityCalculated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXDensityCalculated.Location = New System.Drawing.Point(10, 26)
        Me.lblXDensityCalculated.Name = "lblXDensityCalculated"
        Me.lblXDensityCalculated.Size = New System.Drawing.Size(42, 13)
        Me.lblXDensityCalculated.TabIndex = 0
        Me.lblXDensityCalculated.Text = "Density"
        '
        'cboDensityUnit
        '
        Me.cboDensityUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboDensityUnit.ConserveDefaultValue = False
        Me.cboDensityUnit.DefaultValue = "kg/m3"
        Me.cboDensityUnit.IgnoreComboBox = False
        Me.cboDensityUnit.Location = New System.Drawing.Point(13, 52)
        Me.cboDensityUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboDensityUnit.MinimumSize = New System.Drawing.Size(61, 21)
        Me.cboDensityUnit.Name = "cboDensityUnit"
        Me.cboDensityUnit.ReadOnly = False
        Me.cboDensityUnit.Size = New System.Drawing.Size(61, 21)
        Me.cboDensityUnit.TabIndex = 1
        Me.cboDensityUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDensity
        '
        Me.txtDensity.Location = New System.Drawing.Point(188, 77)
        Me.txtDensity.Name = "txtDensity"
        Me.txtDensity.Size = New System.Drawing.Size(46, 20)
        Me.txtDensity.TabIndex = 4
        Me.txtDensity.Text = "0"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.Black
        Me.cmdCancel.Location = New System.Drawing.Point(599, 447)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 22)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.Location = New System.Drawing.Point(518, 447)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 22)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        '
        'radioOrderHydrocarbon
        '
        Me.radioOrderHydrocarbon.AutoSize = True
        Me.radioOrderHydrocarbon.Checked = True
        Me.radioOrderHydrocarbon.Location = New System.Drawing.Point(440, 12)
        Me.radioOrderHydrocarbon.Name = "radioOrderHydrocarbon"
        Me.radioOrderHydrocarbon.Size = New System.Drawing.Size(166, 17)
        Me.radioOrderHydrocarbon.TabIndex = 4
        Me.radioOrderHydrocarbon.TabStop = True
        Me.radioOrderHydrocarbon.Text = "Hydrocarbures – Inorganiques"
        Me.radioOrderHydrocarbon.UseVisualStyleBackColor = True
        '
        'radioOrderAlphabetical
        '
        Me.radioOrderAlphabetical.AutoSize = True
        Me.radioOrderAlphabetical.Location = New System.Drawing.Point(440, 39)
        Me.radioOrderAlphabetical.Name = "radioOrderAlphabetical"
        Me.radioOrderAlphabetical.Size = New System.Drawing.Size(87, 17)
        Me.radioOrderAlphabetical.TabIndex = 5
        Me.radioOrderAlphabetical.Text = "Alphabétique"
        Me.radioOrderAlphabetical.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(203, 38)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(212, 20)
        Me.txtName.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.cboCost)
        Me.Panel1.Controls.Add(Me.lblXCost)
        Me.Panel1.Controls.Add(Me.txtCost)
        Me.Panel1.Location = New System.Drawing.Point(12, 64)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(270, 26)
        Me.Panel1.TabIndex = 6
        '
        'cboCost
        '
        Me.cboCost.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboCost.ConserveDefaultValue = False
        Me.cboCost.DefaultValue = "kW"
        Me.cboCost.IgnoreComboBox = False
        Me.cboCost.Location = New System.Drawing.Point(124, 2)
        Me.cboCost.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboCost.MinimumSize = New System.Drawing.Size(61, 21)
        Me.cboCost.Name = "cboCost"
        Me.cboCost.ReadOnly = False
        Me.cboCost.Size = New System.Drawing.Size(61, 21)
        Me.cboCost.TabIndex = 1
        Me.cboCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXCost
        '
        Me.lblXCost.AutoSize = True
        Me.lblXCost.BackColor = System.Drawing.Color.Transparent
        Me.lblXCost.Location = New System.Drawing.Point(10, 6)
        Me.lblXCost.Name = "lblXCost"
        Me.lblXCost.Size = New System.Drawing.Size(28, 13)
        Me.lblXCost.TabIndex = 0
        Me.lblXCost.Text = "Cost"
        '
        'txtCost
        '
        Me.txtCost.Location = New System.Drawing.Point(191, 3)
        Me.txtCost.Name = "txtCost"
        Me.txtCost.Size = New System.Drawing.Size(76, 20)
        Me.txtCost.TabIndex = 2
        '
        'frmCustomGasFuel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(686, 481)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.radioOrderAlphabetical)
        Me.Controls.Add(Me.radioOrderHydrocarbon)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblPrototype)
        Me.Controls.Add(Me.cboPrototype)
        Me.Controls.Add(Me.lblXName)
        Me.Name = "frmCustomGasFuel"
        Me.ShowIcon = False
        Me.Text = "Hydrocarbures – Inorganiques"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPrototype As System.Windows.Forms.Label
    Friend WithEvents cboPrototype As System.Windows.Forms.ComboBox
    Friend WithEvents lblXName As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblXCH4 As System.Windows.Forms.Label
    Friend WithEvents lblXTotal As System.Windows.Forms.Label
    Friend WithEvents txtO2 As System.Windows.Forms.TextBox
    Friend WithEvents lblXO2 As System.Windows.Forms.Label
    Friend WithEvents txtH2O As System.Windows.Forms.TextBox
    Friend WithEvents lblXH2O As System.Windows.Forms.Label
    Friend WithEvents txtH2S As System.Windows.Forms.TextBox
    Friend WithEvents lblXH2S As System.Windows.Forms.Label
    Friend WithEvents txtH2 As System.Windows.Forms.TextBox
    Friend WithEvents lblXH2 As System.Windows.Forms.Label
    Friend WithEvents txtSO2 As System.Windows.Forms.TextBox
    Friend WithEvents lblXSO2 As System.Windows.Forms.Label
    Friend WithEvents txtCO2 As System.Windows.Forms.TextBox
    Friend WithEvents lblXCO2 As System.Windows.Forms.Label
    Friend WithEvents txtCO As System.Windows.Forms.TextBox
    Friend WithEvents lblXCO As System.Windows.Forms.Label
    Friend WithEvents txtNH3 As System.Windows.Forms.TextBox
    Friend WithEvents lblXNH3 As System.Windows.Forms.Label
    Friend WithEvents txtN2 As System.Windows.Forms.TextBox
    Friend WithEvents lblXN2 As System.Windows.Forms.Label
    Friend WithEvents txtC10H8 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC10H8 As System.Windows.Forms.Label
    Friend WithEvents txtC8H10 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC8H10 As System.Windows.Forms.Label
    Friend WithEvents txtC7H8 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC7H8 As System.Windows.Forms.Label
    Friend WithEvents txtC6H14 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC6H14 As System.Windows.Forms.Label
    Friend WithEvents txtC6H6 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC6H6 As System.Windows.Forms.Label
    Friend WithEvents txtC5H12 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC5H12 As System.Windows.Forms.Label
    Friend WithEvents txtC4H10 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC4H10 As System.Windows.Forms.Label
    Friend WithEvents txtC4H8 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC4H8 As System.Windows.Forms.Label
    Friend WithEvents txtC3H8 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC3H8 As System.Windows.Forms.Label
    Friend WithEvents txtC3H6 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC3H6 As System.Windows.Forms.Label
    Friend WithEvents txtC2H6 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC2H6 As System.Windows.Forms.Label
    Friend WithEvents txtC2H4 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC2H4 As System.Windows.Forms.Label
    Friend WithEvents txtC2H2 As System.Windows.Forms.TextBox
    Friend WithEvents lblXC2H2 As System.Windows.Forms.Label
    Friend WithEvents txtCH4 As System.Windows.Forms.TextBox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDensity As System.Windows.Forms.TextBox
    Friend WithEvents lblLHVCalculated As System.Windows.Forms.Label
    Friend WithEvents lblXLHVCalculated As System.Windows.Forms.Label
    Friend WithEvents cboLHVUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents txtLHV As System.Windows.Forms.TextBox
    Friend WithEvents lblHHVCalculated As System.Windows.Forms.Label
    Friend WithEvents lblXHHVCalculated As System.Windows.Forms.Label
    Friend WithEvents cboHHVUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents txtHHV As System.Windows.Forms.TextBox
    Friend WithEvents lblDensityCalculated As System.Windows.Forms.Label
    Friend WithEvents lblXDensityCalculated As System.Windows.Forms.Label
    Friend WithEvents cboDensityUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents chkCustomLHV As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustomHHV As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustomDensity As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdOK As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents radioOrderHydrocarbon As System.Windows.Forms.RadioButton
    Friend WithEvents radioOrderAlphabetical As System.Windows.Forms.RadioButton
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblXCarbonEmission As System.Windows.Forms.Label
    Friend WithEvents lblCarbonEmission As System.Windows.Forms.Label
    Friend WithEvents chkCustomCarbon As System.Windows.Forms.CheckBox
    Friend WithEvents txtCarbon As System.Windows.Forms.TextBox
    Friend WithEvents cboCO2Unit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboCost As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCost As System.Windows.Forms.Label
    Friend WithEvents txtCost As System.Windows.Forms.TextBox
End Class
End Namespace
