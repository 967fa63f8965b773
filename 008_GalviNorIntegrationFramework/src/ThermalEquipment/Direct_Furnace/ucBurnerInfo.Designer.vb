Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBurnerInfo
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucBurnerInfo))
        Me.lblXTitle = New System.Windows.Forms.Label
        Me.Panel279 = New System.Windows.Forms.Panel
        Me.cmdHelpFuel1MassRatioOxidizer = New System.Windows.Forms.PictureBox
        Me.lblXFuel1MassRatio = New System.Windows.Forms.Label
        Me.txtBaseFuel1MassRatio = New System.Windows.Forms.TextBox
        Me.txtProposedFuel1MassRatio = New System.Windows.Forms.TextBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.cmdHelpFuel1OxidizerType = New System.Windows.Forms.PictureBox
        Me.lblXFuel1Oxidizer = New System.Windows.Forms.Label
        Me.cboBaseFuel1Oxidizer = New System.Windows.Forms.ComboBox
        Me.cboProposedFuel1Oxidizer = New System.Windows.Forms.ComboBox
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.cmdProposedCombustionAirPreheating = New System.Windows.Forms.Button
        Me.cmdBaseCombustionAirPreheating = New System.Windows.Forms.Button
        Me.cmdHelpFuel1OxidizerPreheating = New System.Windows.Forms.PictureBox
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.cmdHelpFuel1BurnerRatedPowerPercentage = New System.Windows.Forms.PictureBox
        Me.lblXFuel1RatedPowerPercentage = New System.Windows.Forms.Label
        Me.txtBaseFuel1RatedPowerPercentage = New System.Windows.Forms.TextBox
        Me.txtProposedFuel1RatedPowerPercentage = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.cmdHelpFuel1Temperature = New System.Windows.Forms.PictureBox
        Me.lblXFuel1Temperature = New System.Windows.Forms.Label
        Me.txtBaseFuel1Temperature = New System.Windows.Forms.TextBox
        Me.txtProposedFuel1Temperature = New System.Windows.Forms.TextBox
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.cmdHelpFuel1BurnerRatedPower = New System.Windows.Forms.PictureBox
        Me.lblXFuel1BurnersRatedPower = New System.Windows.Forms.Label
        Me.txtBaseFuel1BurnersRatedPower = New System.Windows.Forms.TextBox
        Me.txtProposedFuel1BurnersRatedPower = New System.Windows.Forms.TextBox
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.cmdHelpFuel1OxidizerTemperature = New System.Windows.Forms.PictureBox
        Me.lblXFuel1OxidizerTemperature = New System.Windows.Forms.Label
        Me.txtBaseFuel1OxidizerTemperature = New System.Windows.Forms.TextBox
        Me.txtProposedFuel1OxidizerTemperature = New System.Windows.Forms.TextBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.cmdHelpFuel1O2Percentage = New System.Windows.Forms.PictureBox
        Me.lblXFuel1O2Percentage = New System.Windows.Forms.Label
        Me.txtBaseFuel1O2Percentage = New System.Windows.Forms.TextBox
        Me.txtProposedFuel1O2Percentage = New System.Windows.Forms.TextBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.cmdHelpFuel1FuelType = New System.Windows.Forms.PictureBox
        Me.cmdProposedFuel1Information = New System.Windows.Forms.Button
        Me.cmdBaseFuel1Information = New System.Windows.Forms.Button
        Me.lblXFuel1FuelType = New System.Windows.Forms.Label
        Me.cboBaseFuel1Type = New System.Windows.Forms.ComboBox
        Me.cboProposedFuel1Type = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblXHumidity = New System.Windows.Forms.Label
        Me.cmdHelpFuel1AbsoluteHumidity = New System.Windows.Forms.PictureBox
        Me.txtBaseFuel1AbsoluteHumidity = New System.Windows.Forms.TextBox
        Me.txtProposedFuel1AbsoluteHumidity = New System.Windows.Forms.TextBox
        Me.UcCoolFuel1AbsoluteHumidityUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.UcCoolFuel1RatedPowerPercentage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.UcCoolFuel1Temperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.UcCoolFuel1BurnersRatedPower = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.UcCoolFuel1OxidizerTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.UcCoolFuel1O2Percentage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Panel279.SuspendLayout()
        CType(Me.cmdHelpFuel1MassRatioOxidizer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.cmdHelpFuel1OxidizerType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.cmdHelpFuel1OxidizerPreheating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.cmdHelpFuel1BurnerRatedPowerPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.cmdHelpFuel1Temperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        CType(Me.cmdHelpFuel1BurnerRatedPower, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        CType(Me.cmdHelpFuel1OxidizerTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.cmdHelpFuel1O2Percentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.cmdHelpFuel1FuelType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.cmdHelpFuel1AbsoluteHumidity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblXTitle
        '
        Me.lblXTitle.AutoSize = True
        Me.lblXTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXTitle.Location = New System.Drawing.Point(22, 5)
        Me.lblXTitle.Name = "lblXTitle"
        Me.lblXTitle.Size = New System.Drawing.Size(50, 13)
        Me.lblXTitle.TabIndex = 813
        Me.lblXTitle.Text = "Fuel #0"
        '
        'Panel279
        '
        Me.Panel279.Controls.Add(Me.cmdHelpFuel1MassRatioOxidizer)
        Me.Panel279.Controls.Add(Me.lblXFuel1MassRatio)
        Me.Panel279.Controls.Add(Me.txtBaseFuel1MassRatio)
        Me.Panel279.Controls.Add(Me.txtProposedFuel1MassRatio)
        Me.Panel279.Location = New System.Drawing.Point(0, 190)
        Me.Panel279.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel279.Name = "Panel279"
        Me.Panel279.Size = New System.Drawing.Size(751, 20)
        Me.Panel279.TabIndex = 810
        '
        'cmdHelpFuel1MassRatioOxidizer
        '
        Me.cmdHelpFuel1MassRatioOxidizer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1MassRatioOxidizer.Image = CType(resources.GetObject("cmdHelpFuel1MassRatioOxidizer.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1MassRatioOxidizer.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpFuel1MassRatioOxidizer.Name = "cmdHelpFuel1MassRatioOxidizer"
        Me.cmdHelpFuel1MassRatioOxidizer.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1MassRatioOxidizer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1MassRatioOxidizer.TabIndex = 823
        Me.cmdHelpFuel1MassRatioOxidizer.TabStop = False
        '
        'lblXFuel1MassRatio
        '
        Me.lblXFuel1MassRatio.AutoSize = True
        Me.lblXFuel1MassRatio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuel1MassRatio.Location = New System.Drawing.Point(23, 3)
        Me.lblXFuel1MassRatio.Name = "lblXFuel1MassRatio"
        Me.lblXFuel1MassRatio.Size = New System.Drawing.Size(124, 13)
        Me.lblXFuel1MassRatio.TabIndex = 57
        Me.lblXFuel1MassRatio.Text = "Mass ratio oxydizer / fuel"
        '
        'txtBaseFuel1MassRatio
        '
        Me.txtBaseFuel1MassRatio.Location = New System.Drawing.Point(420, 0)
        Me.txtBaseFuel1MassRatio.Name = "txtBaseFuel1MassRatio"
        Me.txtBaseFuel1MassRatio.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFuel1MassRatio.TabIndex = 0
        Me.txtBaseFuel1MassRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFuel1MassRatio
        '
        Me.txtProposedFuel1MassRatio.Location = New System.Drawing.Point(578, 0)
        Me.txtProposedFuel1MassRatio.Name = "txtProposedFuel1MassRatio"
        Me.txtProposedFuel1MassRatio.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFuel1MassRatio.TabIndex = 1
        Me.txtProposedFuel1MassRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cmdHelpFuel1OxidizerType)
        Me.Panel5.Controls.Add(Me.lblXFuel1Oxidizer)
        Me.Panel5.Controls.Add(Me.cboBaseFuel1Oxidizer)
        Me.Panel5.Controls.Add(Me.cboProposedFuel1Oxidizer)
        Me.Panel5.Location = New System.Drawing.Point(0, 70)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(751, 21)
        Me.Panel5.TabIndex = 804
        '
        'cmdHelpFuel1OxidizerType
        '
        Me.cmdHelpFuel1OxidizerType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1OxidizerType.Image = CType(resources.GetObject("cmdHelpFuel1OxidizerType.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1OxidizerType.Location = New System.Drawing.Point(735, 5)
        Me.cmdHelpFuel1OxidizerType.Name = "cmdHelpFuel1OxidizerType"
        Me.cmdHelpFuel1OxidizerType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1OxidizerType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1OxidizerType.TabIndex = 822
        Me.cmdHelpFuel1OxidizerType.TabStop = False
        '
        'lblXFuel1Oxidizer
        '
        Me.lblXFuel1Oxidizer.AutoSize = True
        Me.lblXFuel1Oxidizer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuel1Oxidizer.Location = New System.Drawing.Point(23, 4)
        Me.lblXFuel1Oxidizer.Name = "lblXFuel1Oxidizer"
        Me.lblXFuel1Oxidizer.Size = New System.Drawing.Size(44, 13)
        Me.lblXFuel1Oxidizer.TabIndex = 55
        Me.lblXFuel1Oxidizer.Text = "Oxidizer"
        '
        'cboBaseFuel1Oxidizer
        '
        Me.cboBaseFuel1Oxidizer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFuel1Oxidizer.DropDownWidth = 152
        Me.cboBaseFuel1Oxidizer.FormattingEnabled = True
        Me.cboBaseFuel1Oxidizer.Location = New System.Drawing.Point(420, 0)
        Me.cboBaseFuel1Oxidizer.Name = "cboBaseFuel1Oxidizer"
        Me.cboBaseFuel1Oxidizer.Size = New System.Drawing.Size(151, 21)
        Me.cboBaseFuel1Oxidizer.TabIndex = 0
        Me.cboBaseFuel1Oxidizer.Visible = False
        '
        'cboProposedFuel1Oxidizer
        '
        Me.cboProposedFuel1Oxidizer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedFuel1Oxidizer.DropDownWidth = 152
        Me.cboProposedFuel1Oxidizer.FormattingEnabled = True
        Me.cboProposedFuel1Oxidizer.Location = New System.Drawing.Point(578, 0)
        Me.cboProposedFuel1Oxidizer.Name = "cboProposedFuel1Oxidizer"
        Me.cboProposedFuel1Oxidizer.Size = New System.Drawing.Size(151, 21)
        Me.cboProposedFuel1Oxidizer.TabIndex = 1
        Me.cboProposedFuel1Oxidizer.Visible = False
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cmdProposedCombustionAirPreheating)
        Me.Panel12.Controls.Add(Me.cmdBaseCombustionAirPreheating)
        Me.Panel12.Controls.Add(Me.cmdHelpFuel1OxidizerPreheating)
        Me.Panel12.Location = New System.Drawing.Point(0, 164)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(751, 23)
        Me.Panel12.TabIndex = 808
        '
        'cmdProposedCombustionAirPreheating
        '
        Me.cmdProposedCombustionAirPreheating.Location = New System.Drawing.Point(578, 0)
        Me.cmdProposedCombustionAirPreheating.Name = "cmdProposedCombustionAirPreheating"
        Me.cmdProposedCombustionAirPreheating.Size = New System.Drawing.Size(152, 23)
        Me.cmdProposedCombustionAirPreheating.TabIndex = 824
        Me.cmdProposedCombustionAirPreheating.Text = "Combustion air preheating"
        Me.cmdProposedCombustionAirPreheating.UseVisualStyleBackColor = True
        '
        'cmdBaseCombustionAirPreheating
        '
        Me.cmdBaseCombustionAirPreheating.Location = New System.Drawing.Point(420, 0)
        Me.cmdBaseCombustionAirPreheating.Name = "cmdBaseCombustionAirPreheating"
        Me.cmdBaseCombustionAirPreheating.Size = New System.Drawing.Size(152, 23)
        Me.cmdBaseCombustionAirPreheating.TabIndex = 823
        Me.cmdBaseCombustionAirPreheating.Text = "Combustion air preheating"
        Me.cmdBaseCombustionAirPreheating.UseVisualStyleBackColor = True
        '
        'cmdHelpFuel1OxidizerPreheating
        '
        Me.cmdHelpFuel1OxidizerPreheating.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1OxidizerPreheating.Image = CType(resources.GetObject("cmdHelpFuel1OxidizerPreheating.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1OxidizerPreheating.Location = New System.Drawing.Point(735, 5)
        Me.cmdHelpFuel1OxidizerPreheating.Name = "cmdHelpFuel1OxidizerPreheating"
        Me.cmdHelpFuel1OxidizerPreheating.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1OxidizerPreheating.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1OxidizerPreheating.TabIndex = 822
        Me.cmdHelpFuel1OxidizerPreheating.TabStop = False
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cmdHelpFuel1BurnerRatedPowerPercentage)
        Me.Panel14.Controls.Add(Me.UcCoolFuel1RatedPowerPercentage)
        Me.Panel14.Controls.Add(Me.lblXFuel1RatedPowerPercentage)
        Me.Panel14.Controls.Add(Me.txtBaseFuel1RatedPowerPercentage)
        Me.Panel14.Controls.Add(Me.txtProposedFuel1RatedPowerPercentage)
        Me.Panel14.Location = New System.Drawing.Point(0, 237)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(751, 20)
        Me.Panel14.TabIndex = 812
        '
        'cmdHelpFuel1BurnerRatedPowerPercentage
        '
        Me.cmdHelpFuel1BurnerRatedPowerPercentage.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1BurnerRatedPowerPercentage.Image = CType(resources.GetObject("cmdHelpFuel1BurnerRatedPowerPercentage.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1BurnerRatedPowerPercentage.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpFuel1BurnerRatedPowerPercentage.Name = "cmdHelpFuel1BurnerRatedPowerPercentage"
        Me.cmdHelpFuel1BurnerRatedPowerPercentage.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1BurnerRatedPowerPercentage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1BurnerRatedPowerPercentage.TabIndex = 823
        Me.cmdHelpFuel1BurnerRatedPowerPercentage.TabStop = False
        '
        'lblXFuel1RatedPowerPercentage
        '
        Me.lblXFuel1RatedPowerPercentage.AutoSize = True
        Me.lblXFuel1RatedPowerPercentage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuel1RatedPowerPercentage.Location = New System.Drawing.Point(23, 3)
        Me.lblXFuel1RatedPowerPercentage.Name = "lblXFuel1RatedPowerPercentage"
        Me.lblXFuel1RatedPowerPercentage.Size = New System.Drawing.Size(125, 13)
        Me.lblXFuel1RatedPowerPercentage.TabIndex = 57
        Me.lblXFuel1RatedPowerPercentage.Text = "Rated power percentage"
        '
        'txtBaseFuel1RatedPowerPercentage
        '
        Me.txtBaseFuel1RatedPowerPercentage.Location = New System.Drawing.Point(420, 0)
        Me.txtBaseFuel1RatedPowerPercentage.Name = "txtBaseFuel1RatedPowerPercentage"
        Me.txtBaseFuel1RatedPowerPercentage.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFuel1RatedPowerPercentage.TabIndex = 0
        Me.txtBaseFuel1RatedPowerPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFuel1RatedPowerPercentage
        '
        Me.txtProposedFuel1RatedPowerPercentage.Location = New System.Drawing.Point(578, 0)
        Me.txtProposedFuel1RatedPowerPercentage.Name = "txtProposedFuel1RatedPowerPercentage"
        Me.txtProposedFuel1RatedPowerPercentage.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFuel1RatedPowerPercentage.TabIndex = 1
        Me.txtProposedFuel1RatedPowerPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cmdHelpFuel1Temperature)
        Me.Panel8.Controls.Add(Me.UcCoolFuel1Temperature)
        Me.Panel8.Controls.Add(Me.lblXFuel1Temperature)
        Me.Panel8.Controls.Add(Me.txtBaseFuel1Temperature)
        Me.Panel8.Controls.Add(Me.txtProposedFuel1Temperature)
        Me.Panel8.Location = New System.Drawing.Point(0, 47)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(751, 20)
        Me.Panel8.TabIndex = 803
        '
        'cmdHelpFuel1Temperature
        '
        Me.cmdHelpFuel1Temperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1Temperature.Image = CType(resources.GetObject("cmdHelpFuel1Temperature.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1Temperature.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpFuel1Temperature.Name = "cmdHelpFuel1Temperature"
        Me.cmdHelpFuel1Temperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1Temperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1Temperature.TabIndex = 823
        Me.cmdHelpFuel1Temperature.TabStop = False
        '
        'lblXFuel1Temperature
        '
        Me.lblXFuel1Temperature.AutoSize = True
        Me.lblXFuel1Temperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuel1Temperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXFuel1Temperature.Name = "lblXFuel1Temperature"
        Me.lblXFuel1Temperature.Size = New System.Drawing.Size(67, 13)
        Me.lblXFuel1Temperature.TabIndex = 57
        Me.lblXFuel1Temperature.Text = "Temperature"
        '
        'txtBaseFuel1Temperature
        '
        Me.txtBaseFuel1Temperature.Location = New System.Drawing.Point(420, 0)
        Me.txtBaseFuel1Temperature.Name = "txtBaseFuel1Temperature"
        Me.txtBaseFuel1Temperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFuel1Temperature.TabIndex = 0
        Me.txtBaseFuel1Temperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFuel1Temperature
        '
        Me.txtProposedFuel1Temperature.Location = New System.Drawing.Point(578, 0)
        Me.txtProposedFuel1Temperature.Name = "txtProposedFuel1Temperature"
        Me.txtProposedFuel1Temperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFuel1Temperature.TabIndex = 1
        Me.txtProposedFuel1Temperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cmdHelpFuel1BurnerRatedPower)
        Me.Panel13.Controls.Add(Me.UcCoolFuel1BurnersRatedPower)
        Me.Panel13.Controls.Add(Me.lblXFuel1BurnersRatedPower)
        Me.Panel13.Controls.Add(Me.txtBaseFuel1BurnersRatedPower)
        Me.Panel13.Controls.Add(Me.txtProposedFuel1BurnersRatedPower)
        Me.Panel13.Location = New System.Drawing.Point(0, 213)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(751, 20)
        Me.Panel13.TabIndex = 811
        '
        'cmdHelpFuel1BurnerRatedPower
        '
        Me.cmdHelpFuel1BurnerRatedPower.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1BurnerRatedPower.Image = CType(resources.GetObject("cmdHelpFuel1BurnerRatedPower.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1BurnerRatedPower.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpFuel1BurnerRatedPower.Name = "cmdHelpFuel1BurnerRatedPower"
        Me.cmdHelpFuel1BurnerRatedPower.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1BurnerRatedPower.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1BurnerRatedPower.TabIndex = 823
        Me.cmdHelpFuel1BurnerRatedPower.TabStop = False
        '
        'lblXFuel1BurnersRatedPower
        '
        Me.lblXFuel1BurnersRatedPower.AutoSize = True
        Me.lblXFuel1BurnersRatedPower.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuel1BurnersRatedPower.Location = New System.Drawing.Point(23, 3)
        Me.lblXFuel1BurnersRatedPower.Name = "lblXFuel1BurnersRatedPower"
        Me.lblXFuel1BurnersRatedPower.Size = New System.Drawing.Size(102, 13)
        Me.lblXFuel1BurnersRatedPower.TabIndex = 57
        Me.lblXFuel1BurnersRatedPower.Text = "Burners rated power"
        '
        'txtBaseFuel1BurnersRatedPower
        '
        Me.txtBaseFuel1BurnersRatedPower.Location = New System.Drawing.Point(420, 0)
        Me.txtBaseFuel1BurnersRatedPower.Name = "txtBaseFuel1BurnersRatedPower"
        Me.txtBaseFuel1BurnersRatedPower.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFuel1BurnersRatedPower.TabIndex = 0
        Me.txtBaseFuel1BurnersRatedPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFuel1BurnersRatedPower
        '
        Me.txtProposedFuel1BurnersRatedPower.Location = New System.Drawing.Point(578, 0)
        Me.txtProposedFuel1BurnersRatedPower.Name = "txtProposedFuel1BurnersRatedPower"
        Me.txtProposedFuel1BurnersRatedPower.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFuel1BurnersRatedPower.TabIndex = 1
        Me.txtProposedFuel1BurnersRatedPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cmdHelpFuel1OxidizerTemperature)
        Me.Panel11.Controls.Add(Me.UcCoolFuel1OxidizerTemperature)
        Me.Panel11.Controls.Add(Me.lblXFuel1OxidizerTemperature)
        Me.Panel11.Controls.Add(Me.txtBaseFuel1OxidizerTemperature)
        Me.Panel11.Controls.Add(Me.txtProposedFuel1OxidizerTemperature)
        Me.Panel11.Location = New System.Drawing.Point(0, 117)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(751, 20)
        Me.Panel11.TabIndex = 807
        '
        'cmdHelpFuel1OxidizerTemperature
        '
        Me.cmdHelpFuel1OxidizerTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1OxidizerTemperature.Image = CType(resources.GetObject("cmdHelpFuel1OxidizerTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1OxidizerTemperature.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpFuel1OxidizerTemperature.Name = "cmdHelpFuel1OxidizerTemperature"
        Me.cmdHelpFuel1OxidizerTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1OxidizerTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1OxidizerTemperature.TabIndex = 823
        Me.cmdHelpFuel1OxidizerTemperature.TabStop = False
        '
        'lblXFuel1OxidizerTemperature
        '
        Me.lblXFuel1OxidizerTemperature.AutoSize = True
        Me.lblXFuel1OxidizerTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuel1OxidizerTemperature.Location = New System.Drawing.Point(32, 3)
        Me.lblXFuel1OxidizerTemperature.Name = "lblXFuel1OxidizerTemperature"
        Me.lblXFuel1OxidizerTemperature.Size = New System.Drawing.Size(103, 13)
        Me.lblXFuel1OxidizerTemperature.TabIndex = 57
        Me.lblXFuel1OxidizerTemperature.Text = "Oxidizer temperature"
        '
        'txtBaseFuel1OxidizerTemperature
        '
        Me.txtBaseFuel1OxidizerTemperature.Location = New System.Drawing.Point(420, 0)
        Me.txtBaseFuel1OxidizerTemperature.Name = "txtBaseFuel1OxidizerTemperature"
        Me.txtBaseFuel1OxidizerTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFuel1OxidizerTemperature.TabIndex = 0
        Me.txtBaseFuel1OxidizerTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFuel1OxidizerTemperature
        '
        Me.txtProposedFuel1OxidizerTemperature.Location = New System.Drawing.Point(578, 0)
        Me.txtProposedFuel1OxidizerTemperature.Name = "txtProposedFuel1OxidizerTemperature"
        Me.txtProposedFuel1OxidizerTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFuel1OxidizerTemperature.TabIndex = 1
        Me.txtProposedFuel1OxidizerTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.cmdHelpFuel1O2Percentage)
        Me.Panel9.Controls.Add(Me.UcCoolFuel1O2Percentage)
        Me.Panel9.Controls.Add(Me.lblXFuel1O2Percentage)
        Me.Panel9.Controls.Add(Me.txtBaseFuel1O2Percentage)
        Me.Panel9.Controls.Add(Me.txtProposedFuel1O2Percentage)
        Me.Panel9.Location = New System.Drawing.Point(0, 94)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(751, 20)
        Me.Panel9.TabIndex = 805
        '
        'cmdHelpFuel1O2Percentage
        '
        Me.cmdHelpFuel1O2Percentage.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1O2Percentage.Image = CType(resources.GetObject("cmdHelpFuel1O2Percentage.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1O2Percentage.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpFuel1O2Percentage.Name = "cmdHelpFuel1O2Percentage"
        Me.cmdHelpFuel1O2Percentage.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1O2Percentage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1O2Percentage.TabIndex = 823
        Me.cmdHelpFuel1O2Percentage.TabStop = False
        '
        'lblXFuel1O2Percentage
        '
        Me.lblXFuel1O2Percentage.AutoSize = True
        Me.lblXFuel1O2Percentage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuel1O2Percentage.Location = New System.Drawing.Point(33, 3)
        Me.lblXFuel1O2Percentage.Name = "lblXFuel1O2Percentage"
        Me.lblXFuel1O2Percentage.Size = New System.Drawing.Size(78, 13)
        Me.lblXFuel1O2Percentage.TabIndex = 57
        Me.lblXFuel1O2Percentage.Text = "O2 percentage"
        '
        'txtBaseFuel1O2Percentage
        '
        Me.txtBaseFuel1O2Percentage.Location = New System.Drawing.Point(420, 0)
        Me.txtBaseFuel1O2Percentage.Name = "txtBaseFuel1O2Percentage"
        Me.txtBaseFuel1O2Percentage.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFuel1O2Percentage.TabIndex = 0
        Me.txtBaseFuel1O2Percentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFuel1O2Percentage
        '
        Me.txtProposedFuel1O2Percentage.Location = New System.Drawing.Point(578, 0)
        Me.txtProposedFuel1O2Percentage.Name = "txtProposedFuel1O2Percentage"
        Me.txtProposedFuel1O2Percentage.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFuel1O2Percentage.TabIndex = 1
        Me.txtProposedFuel1O2Percentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cmdHelpFuel1FuelType)
        Me.Panel7.Controls.Add(Me.cmdProposedFuel1Information)
        Me.Panel7.Controls.Add(Me.cmdBaseFuel1Information)
        Me.Panel7.Controls.Add(Me.lblXFuel1FuelType)
        Me.Panel7.Controls.Add(Me.cboBaseFuel1Type)
        Me.Panel7.Controls.Add(Me.cboProposedFuel1Type)
        Me.Panel7.Location = New System.Drawing.Point(0, 23)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(751, 21)
        Me.Panel7.TabIndex = 802
        '
        'cmdHelpFuel1FuelType
        '
        Me.cmdHelpFuel1FuelType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1FuelType.Image = CType(resources.GetObject("cmdHelpFuel1FuelType.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1FuelType.Location = New System.Drawing.Point(735, 5)
        Me.cmdHelpFuel1FuelType.Name = "cmdHelpFuel1FuelType"
        Me.cmdHelpFuel1FuelType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1FuelType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1FuelType.TabIndex = 822
        Me.cmdHelpFuel1FuelType.TabStop = False
        '
        'cmdProposedFuel1Information
        '
        Me.cmdProposedFuel1Information.AutoSize = True
        Me.cmdProposedFuel1Information.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdProposedFuel1Information.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdProposedFuel1Information.FlatAppearance.BorderSize = 0
        Me.cmdProposedFuel1Information.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedFuel1Information.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedFuel1Information.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedFuel1Information.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdProposedFuel1Information.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProposedFuel1Information.Image = CType(resources.GetObject("cmdProposedFuel1Information.Image"), System.Drawing.Image)
        Me.cmdProposedFuel1Information.Location = New System.Drawing.Point(709, 0)
        Me.cmdProposedFuel1Information.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdProposedFuel1Information.Name = "cmdProposedFuel1Information"
        Me.cmdProposedFuel1Information.Size = New System.Drawing.Size(22, 22)
        Me.cmdProposedFuel1Information.TabIndex = 3
        Me.cmdProposedFuel1Information.UseVisualStyleBackColor = True
        '
        'cmdBaseFuel1Information
        '
        Me.cmdBaseFuel1Information.AutoSize = True
        Me.cmdBaseFuel1Information.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdBaseFuel1Information.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBaseFuel1Information.FlatAppearance.BorderSize = 0
        Me.cmdBaseFuel1Information.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseFuel1Information.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseFuel1Information.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseFuel1Information.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBaseFuel1Information.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBaseFuel1Information.Image = CType(resources.GetObject("cmdBaseFuel1Information.Image"), System.Drawing.Image)
        Me.cmdBaseFuel1Information.Location = New System.Drawing.Point(551, 0)
        Me.cmdBaseFuel1Information.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdBaseFuel1Information.Name = "cmdBaseFuel1Information"
        Me.cmdBaseFuel1Information.Size = New System.Drawing.Size(22, 22)
        Me.cmdBaseFuel1Information.TabIndex = 1
        Me.cmdBaseFuel1Information.UseVisualStyleBackColor = True
        '
        'lblXFuel1FuelType
        '
        Me.lblXFuel1FuelType.AutoSize = True
        Me.lblXFuel1FuelType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuel1FuelType.Location = New System.Drawing.Point(23, 4)
        Me.lblXFuel1FuelType.Name = "lblXFuel1FuelType"
        Me.lblXFuel1FuelType.Size = New System.Drawing.Size(50, 13)
        Me.lblXFuel1FuelType.TabIndex = 55
        Me.lblXFuel1FuelType.Text = "Fuel type"
        '
        'cboBaseFuel1Type
        '
        Me.cboBaseFuel1Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFuel1Type.DropDownWidth = 152
        Me.cboBaseFuel1Type.FormattingEnabled = True
        Me.cboBaseFuel1Type.Location = New System.Drawing.Point(420, 0)
        Me.cboBaseFuel1Type.Name = "cboBaseFuel1Type"
        Me.cboBaseFuel1Type.Size = New System.Drawing.Size(129, 21)
        Me.cboBaseFuel1Type.TabIndex = 0
        '
        'cboProposedFuel1Type
        '
        Me.cboProposedFuel1Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedFuel1Type.DropDownWidth = 152
        Me.cboProposedFuel1Type.FormattingEnabled = True
        Me.cboProposedFuel1Type.Location = New System.Drawing.Point(578, 0)
        Me.cboProposedFuel1Type.Name = "cboProposedFuel1Type"
        Me.cboProposedFuel1Type.Size = New System.Drawing.Size(129, 21)
        Me.cboProposedFuel1Type.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblXHumidity)
        Me.Panel4.Controls.Add(Me.cmdHelpFuel1AbsoluteHumidity)
        Me.Panel4.Controls.Add(Me.UcCoolFuel1AbsoluteHumidityUnit)
        Me.Panel4.Controls.Add(Me.txtBaseFuel1AbsoluteHumidity)
        Me.Panel4.Controls.Add(Me.txtProposedFuel1AbsoluteHumidity)
        Me.Panel4.Location = New System.Drawing.Point(0, 140)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(751, 21)
        Me.Panel4.TabIndex = 814
        '
        'lblXHumidity
        '
        Me.lblXHumidity.AutoSize = True
        Me.lblXHumidity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHumidity.Location = New System.Drawing.Point(32, 3)
        Me.lblXHumidity.Name = "lblXHumidity"
        Me.lblXHumidity.Size = New System.Drawing.Size(47, 13)
        Me.lblXHumidity.TabIndex = 824
        Me.lblXHumidity.Text = "Humidity"
        '
        'cmdHelpFuel1AbsoluteHumidity
        '
        Me.cmdHelpFuel1AbsoluteHumidity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuel1AbsoluteHumidity.Image = CType(resources.GetObject("cmdHelpFuel1AbsoluteHumidity.Image"), System.Drawing.Image)
        Me.cmdHelpFuel1AbsoluteHumidity.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpFuel1AbsoluteHumidity.Name = "cmdHelpFuel1AbsoluteHumidity"
        Me.cmdHelpFuel1AbsoluteHumidity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuel1AbsoluteHumidity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuel1AbsoluteHumidity.TabIndex = 823
        Me.cmdHelpFuel1AbsoluteHumidity.TabStop = False
        '
        'txtBaseFuel1AbsoluteHumidity
        '
        Me.txtBaseFuel1AbsoluteHumidity.Location = New System.Drawing.Point(420, 0)
        Me.txtBaseFuel1AbsoluteHumidity.Name = "txtBaseFuel1AbsoluteHumidity"
        Me.txtBaseFuel1AbsoluteHumidity.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFuel1AbsoluteHumidity.TabIndex = 0
        Me.txtBaseFuel1AbsoluteHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFuel1AbsoluteHumidity
        '
        Me.txtProposedFuel1AbsoluteHumidity.Location = New System.Drawing.Point(578, 0)
        Me.txtProposedFuel1AbsoluteHumidity.Name = "txtProposedFuel1AbsoluteHumidity"
        Me.txtProposedFuel1AbsoluteHumidity.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFuel1AbsoluteHumidity.TabIndex = 1
        Me.txtProposedFuel1AbsoluteHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCoolFuel1AbsoluteHumidityUnit
        '
        Me.UcCoolFuel1AbsoluteHumidityUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolFuel1AbsoluteHumidityUnit.ConserveDefaultValue = False
        Me.UcCoolFuel1AbsoluteHumidityUnit.DefaultValue = "%"
        Me.UcCoolFuel1AbsoluteHumidityUnit.IgnoreComboBox = False
        Me.UcCoolFuel1AbsoluteHumidityUnit.Location = New System.Drawing.Point(323, 0)
        Me.UcCoolFuel1AbsoluteHumidityUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFuel1AbsoluteHumidityUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1AbsoluteHumidityUnit.Name = "UcCoolFuel1AbsoluteHumidityUnit"
        Me.UcCoolFuel1AbsoluteHumidityUnit.ReadOnly = False
        Me.UcCoolFuel1AbsoluteHumidityUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1AbsoluteHumidityUnit.TabIndex = 2
        Me.UcCoolFuel1AbsoluteHumidityUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcCoolFuel1RatedPowerPercentage
        '
        Me.UcCoolFuel1RatedPowerPercentage.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolFuel1RatedPowerPercentage.ConserveDefaultValue = False
        Me.UcCoolFuel1RatedPowerPercentage.DefaultValue = "%"
        Me.UcCoolFuel1RatedPowerPercentage.IgnoreComboBox = False
        Me.UcCoolFuel1RatedPowerPercentage.Location = New System.Drawing.Point(323, 0)
        Me.UcCoolFuel1RatedPowerPercentage.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFuel1RatedPowerPercentage.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1RatedPowerPercentage.Name = "UcCoolFuel1RatedPowerPercentage"
        Me.UcCoolFuel1RatedPowerPercentage.ReadOnly = False
        Me.UcCoolFuel1RatedPowerPercentage.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1RatedPowerPercentage.TabIndex = 2
        Me.UcCoolFuel1RatedPowerPercentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcCoolFuel1Temperature
        '
        Me.UcCoolFuel1Temperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCoolFuel1Temperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolFuel1Temperature.ConserveDefaultValue = False
        Me.UcCoolFuel1Temperature.DefaultValue = "C"
        Me.UcCoolFuel1Temperature.IgnoreComboBox = False
        Me.UcCoolFuel1Temperature.Location = New System.Drawing.Point(323, 0)
        Me.UcCoolFuel1Temperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFuel1Temperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1Temperature.Name = "UcCoolFuel1Temperature"
        Me.UcCoolFuel1Temperature.ReadOnly = False
        Me.UcCoolFuel1Temperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1Temperature.TabIndex = 2
        Me.UcCoolFuel1Temperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcCoolFuel1BurnersRatedPower
        '
        Me.UcCoolFuel1BurnersRatedPower.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolFuel1BurnersRatedPower.ConserveDefaultValue = False
        Me.UcCoolFuel1BurnersRatedPower.DefaultValue = "t/h"
        Me.UcCoolFuel1BurnersRatedPower.IgnoreComboBox = False
        Me.UcCoolFuel1BurnersRatedPower.Location = New System.Drawing.Point(323, 0)
        Me.UcCoolFuel1BurnersRatedPower.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFuel1BurnersRatedPower.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1BurnersRatedPower.Name = "UcCoolFuel1BurnersRatedPower"
        Me.UcCoolFuel1BurnersRatedPower.ReadOnly = False
        Me.UcCoolFuel1BurnersRatedPower.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1BurnersRatedPower.TabIndex = 2
        Me.UcCoolFuel1BurnersRatedPower.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcCoolFuel1OxidizerTemperature
        '
        Me.UcCoolFuel1OxidizerTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCoolFuel1OxidizerTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolFuel1OxidizerTemperature.ConserveDefaultValue = False
        Me.UcCoolFuel1OxidizerTemperature.DefaultValue = "C"
        Me.UcCoolFuel1OxidizerTemperature.IgnoreComboBox = False
        Me.UcCoolFuel1OxidizerTemperature.Location = New System.Drawing.Point(323, -1)
        Me.UcCoolFuel1OxidizerTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFuel1OxidizerTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1OxidizerTemperature.Name = "UcCoolFuel1OxidizerTemperature"
        Me.UcCoolFuel1OxidizerTemperature.ReadOnly = False
        Me.UcCoolFuel1OxidizerTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1OxidizerTemperature.TabIndex = 2
        Me.UcCoolFuel1OxidizerTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcCoolFuel1O2Percentage
        '
        Me.UcCoolFuel1O2Percentage.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolFuel1O2Percentage.ConserveDefaultValue = False
        Me.UcCoolFuel1O2Percentage.DefaultValue = "%"
        Me.UcCoolFuel1O2Percentage.IgnoreComboBox = False
        Me.UcCoolFuel1O2Percentage.Location = New System.Drawing.Point(323, 0)
        Me.UcCoolFuel1O2Percentage.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFuel1O2Percentage.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1O2Percentage.Name = "UcCoolFuel1O2Percentage"
        Me.UcCoolFuel1O2Percentage.ReadOnly = False
        Me.UcCoolFuel1O2Percentage.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolFuel1O2Percentage.TabIndex = 2
        Me.UcCoolFuel1O2Percentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucBurnerInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.lblXTitle)
        Me.Controls.Add(Me.Panel279)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel7)
        Me.Name = "ucBurnerInfo"
        Me.Size = New System.Drawing.Size(755, 261)
        Me.Panel279.ResumeLayout(False)
        Me.Panel279.PerformLayout()
        CType(Me.cmdHelpFuel1MassRatioOxidizer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.cmdHelpFuel1OxidizerType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.cmdHelpFuel1OxidizerPreheating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.cmdHelpFuel1BurnerRatedPowerPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.cmdHelpFuel1Temperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.cmdHelpFuel1BurnerRatedPower, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.cmdHelpFuel1OxidizerTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.cmdHelpFuel1O2Percentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.cmdHelpFuel1FuelType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cmdHelpFuel1AbsoluteHumidity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblXTitle As System.Windows.Forms.Label
    Friend WithEvents Panel279 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1MassRatioOxidizer As System.Windows.Forms.PictureBox
    Friend WithEvents lblXFuel1MassRatio As System.Windows.Forms.Label
    Friend WithEvents txtBaseFuel1MassRatio As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFuel1MassRatio As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1OxidizerType As System.Windows.Forms.PictureBox
    Friend WithEvents lblXFuel1Oxidizer As System.Windows.Forms.Label
    Friend WithEvents cboBaseFuel1Oxidizer As System.Windows.Forms.ComboBox
    Friend WithEvents cboProposedFuel1Oxidizer As System.Windows.Forms.ComboBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1OxidizerPreheating As System.Windows.Forms.PictureBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1BurnerRatedPowerPercentage As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFuel1RatedPowerPercentage As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFuel1RatedPowerPercentage As System.Windows.Forms.Label
    Friend WithEvents txtBaseFuel1RatedPowerPercentage As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFuel1RatedPowerPercentage As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1Temperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFuel1Temperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFuel1Temperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseFuel1Temperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFuel1Temperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1BurnerRatedPower As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFuel1BurnersRatedPower As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFuel1BurnersRatedPower As System.Windows.Forms.Label
    Friend WithEvents txtBaseFuel1BurnersRatedPower As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFuel1BurnersRatedPower As System.Windows.Forms.TextBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1OxidizerTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFuel1OxidizerTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFuel1OxidizerTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseFuel1OxidizerTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFuel1OxidizerTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1O2Percentage As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFuel1O2Percentage As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFuel1O2Percentage As System.Windows.Forms.Label
    Friend WithEvents txtBaseFuel1O2Percentage As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFuel1O2Percentage As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1FuelType As System.Windows.Forms.PictureBox
    Friend WithEvents cmdProposedFuel1Information As System.Windows.Forms.Button
    Friend WithEvents cmdBaseFuel1Information As System.Windows.Forms.Button
    Friend WithEvents lblXFuel1FuelType As System.Windows.Forms.Label
    Friend WithEvents cboBaseFuel1Type As System.Windows.Forms.ComboBox
    Friend WithEvents cboProposedFuel1Type As System.Windows.Forms.ComboBox
    Friend WithEvents cmdProposedCombustionAirPreheating As System.Windows.Forms.Button
    Friend WithEvents cmdBaseCombustionAirPreheating As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFuel1AbsoluteHumidity As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFuel1AbsoluteHumidityUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents txtBaseFuel1AbsoluteHumidity As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFuel1AbsoluteHumidity As System.Windows.Forms.TextBox
    Friend WithEvents lblXHumidity As System.Windows.Forms.Label

End Class
End Namespace
