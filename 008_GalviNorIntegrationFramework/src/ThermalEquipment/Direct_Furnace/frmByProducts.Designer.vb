Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.CLSCompliant(True)> _
Partial Class frmByProducts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmByProducts))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.UcCollapsiblePanelByProduct = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel172 = New System.Windows.Forms.Panel()
        Me.cmdHelpByProductFusingTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolByProductMeltingPoint = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXByProductFusingTemperature = New System.Windows.Forms.Label()
        Me.txtBaseByProductFusingTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedByProductFusingTemperature = New System.Windows.Forms.TextBox()
        Me.Panel167 = New System.Windows.Forms.Panel()
        Me.cmdHelpByProductSpecificHeat = New System.Windows.Forms.PictureBox()
        Me.UcCoolByProductHeatCapacitySolid = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXByProductSpecificHeatSolid = New System.Windows.Forms.Label()
        Me.txtBaseByProductSpecificHeatSolid = New System.Windows.Forms.TextBox()
        Me.txtProposedByProductSpecificHeatSolid = New System.Windows.Forms.TextBox()
        Me.Panel171 = New System.Windows.Forms.Panel()
        Me.cmdHelpByProductFlowRate = New System.Windows.Forms.PictureBox()
        Me.UcCoolByProductFlowrate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXByProductFlowrate = New System.Windows.Forms.Label()
        Me.txtBaseByProductFlowrate = New System.Windows.Forms.TextBox()
        Me.txtProposedByProductFlowrate = New System.Windows.Forms.TextBox()
        Me.Panel161 = New System.Windows.Forms.Panel()
        Me.chkProposedHasByProduct = New System.Windows.Forms.CheckBox()
        Me.chkBaseHasByProduct = New System.Windows.Forms.CheckBox()
        Me.cmdHelpHasByProduct = New System.Windows.Forms.PictureBox()
        Me.lblXHasByProduct = New System.Windows.Forms.Label()
        Me.Panel170 = New System.Windows.Forms.Panel()
        Me.cmdHelpByProductCategory = New System.Windows.Forms.PictureBox()
        Me.lblXByProductCategory = New System.Windows.Forms.Label()
        Me.cboBaseByProductCategory = New System.Windows.Forms.ComboBox()
        Me.cboProposedByProductCategory = New System.Windows.Forms.ComboBox()
        Me.Panel175 = New System.Windows.Forms.Panel()
        Me.cmdHelpByProductDescription = New System.Windows.Forms.PictureBox()
        Me.lblXByProductDescription = New System.Windows.Forms.Label()
        Me.txtBaseByProductDescription = New System.Windows.Forms.TextBox()
        Me.txtProposedByProductDescription = New System.Windows.Forms.TextBox()
        Me.Panel169 = New System.Windows.Forms.Panel()
        Me.cmdHelpByProductTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolByProductTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXByProductTemperature = New System.Windows.Forms.Label()
        Me.txtBaseByProductTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedByProductTemperature = New System.Windows.Forms.TextBox()
        Me.Panel168 = New System.Windows.Forms.Panel()
        Me.cmdHelpByProductSolidSpecificHeat = New System.Windows.Forms.PictureBox()
        Me.UcCoolByProductHeatCapacityOutlet = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXByProductSpecificHeatOutlet = New System.Windows.Forms.Label()
        Me.txtBaseByProductSpecificHeatOutlet = New System.Windows.Forms.TextBox()
        Me.txtProposedByProductSpecificHeatOutlet = New System.Windows.Forms.TextBox()
        Me.Panel174 = New System.Windows.Forms.Panel()
        Me.cmdHelpByProductFusingLatentHeat = New System.Windows.Forms.PictureBox()
        Me.UcCoolByProductFusingLatentHeat = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXByProductFusingLatentHeat = New System.Windows.Forms.Label()
        Me.txtBaseByProductFusingLatentHeat = New System.Windows.Forms.TextBox()
        Me.txtProposedByProductFusingLatentHeat = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanelByProduct.SuspendLayout()
        Me.Panel172.SuspendLayout()
        CType(Me.cmdHelpByProductFusingTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel167.SuspendLayout()
        CType(Me.cmdHelpByProductSpecificHeat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel171.SuspendLayout()
        CType(Me.cmdHelpByProductFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel161.SuspendLayout()
        CType(Me.cmdHelpHasByProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel170.SuspendLayout()
        CType(Me.cmdHelpByProductCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel175.SuspendLayout()
        CType(Me.cmdHelpByProductDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel169.SuspendLayout()
        CType(Me.cmdHelpByProductTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel168.SuspendLayout()
        CType(Me.cmdHelpByProductSolidSpecificHeat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel174.SuspendLayout()
        CType(Me.cmdHelpByProductFusingLatentHeat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(685, 240)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(605, 240)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'UcCollapsiblePanelByProduct
        '
        Me.UcCollapsiblePanelByProduct.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelByProduct.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelByProduct.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelByProduct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel172)
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel167)
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel171)
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel161)
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel170)
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel175)
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel169)
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel168)
        Me.UcCollapsiblePanelByProduct.Controls.Add(Me.Panel174)
        Me.UcCollapsiblePanelByProduct.Curvature = 10
        Me.UcCollapsiblePanelByProduct.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelByProduct.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelByProduct.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelByProduct.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelByProduct.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelByProduct.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanelByProduct.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanelByProduct.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanelByProduct.HeaderCol4 = ""
        Me.UcCollapsiblePanelByProduct.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelByProduct.HeaderHeight = 20
        Me.UcCollapsiblePanelByProduct.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
        Me.UcCollapsiblePanelByProduct.HeaderTitle = "ByProduct"
        Me.UcCollapsiblePanelByProduct.IsCollapisble = True
        Me.UcCollapsiblePanelByProduct.IsExpanded = True
        Me.UcCollapsiblePanelByProduct.Location = New System.Drawing.Point(3, 3)
        Me.UcCollapsiblePanelByProduct.MarginCol1 = 343
        Me.UcCollapsiblePanelByProduct.MarginCol2 = 472
        Me.UcCollapsiblePanelByProduct.MarginCol3 = 621
        Me.UcCollapsiblePanelByProduct.MarginCol4 = 700
        Me.UcCollapsiblePanelByProduct.MarginTitle = 24
        Me.UcCollapsiblePanelByProduct.Name = "UcCollapsiblePanelByProduct"
        Me.UcCollapsiblePanelByProduct.ShowHelp = False
        Me.UcCollapsiblePanelByProduct.ShowMaximize = False
        Me.UcCollapsiblePanelByProduct.Size = New System.Drawing.Size(756, 232)
        Me.UcCollapsiblePanelByProduct.TabIndex = 1
        '
        'Panel172
        '
        Me.Panel172.Controls.Add(Me.cmdHelpByProductFusingTemperature)
        Me.Panel172.Controls.Add(Me.UcCoolByProductMeltingPoint)
        Me.Panel172.Controls.Add(Me.lblXByProductFusingTemperature)
        Me.Panel172.Controls.Add(Me.txtBaseByProductFusingTemperature)
        Me.Panel172.Controls.Add(Me.txtProposedByProductFusingTemperature)
        Me.Panel172.Location = New System.Drawing.Point(2, 138)
        Me.Panel172.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel172.Name = "Panel172"
        Me.Panel172.Size = New System.Drawing.Size(751, 20)
        Me.Panel172.TabIndex = 787
        '
        'cmdHelpByProductFusingTemperature
        '
        Me.cmdHelpByProductFusingTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpByProductFusingTemperature.Image = CType(resources.GetObject("cmdHelpByProductFusingTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpByProductFusingTemperature.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpByProductFusingTemperature.Name = "cmdHelpByProductFusingTemperature"
        Me.cmdHelpByProductFusingTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpByProductFusingTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpByProductFusingTemperature.TabIndex = 823
        Me.cmdHelpByProductFusingTemperature.TabStop = False
        '
        'UcCoolByProductMeltingPoint
        '
        Me.UcCoolByProductMeltingPoint.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolByProductMeltingPoint.ConserveDefaultValue = False
        Me.UcCoolByProductMeltingPoint.DefaultValue = "C"
        Me.UcCoolByProductMeltingPoint.IgnoreComboBox = False
        Me.UcCoolByProductMeltingPoint.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolByProductMeltingPoint.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolByProductMeltingPoint.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductMeltingPoint.Name = "UcCoolByProductMeltingPoint"
        Me.UcCoolByProductMeltingPoint.ReadOnly = False
        Me.UcCoolByProductMeltingPoint.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductMeltingPoint.TabIndex = 2
        Me.UcCoolByProductMeltingPoint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXByProductFusingTemperature
        '
        Me.lblXByProductFusingTemperature.AutoSize = True
        Me.lblXByProductFusingTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXByProductFusingTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXByProductFusingTemperature.Name = "lblXByProductFusingTemperature"
        Me.lblXByProductFusingTemperature.Size = New System.Drawing.Size(68, 13)
        Me.lblXByProductFusingTemperature.TabIndex = 57
        Me.lblXByProductFusingTemperature.Text = "Melting point"
        '
        'txtBaseByProductFusingTemperature
        '
        Me.txtBaseByProductFusingTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseByProductFusingTemperature.Name = "txtBaseByProductFusingTemperature"
        Me.txtBaseByProductFusingTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseByProductFusingTemperature.TabIndex = 0
        Me.txtBaseByProductFusingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedByProductFusingTemperature
        '
        Me.txtProposedByProductFusingTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedByProductFusingTemperature.Name = "txtProposedByProductFusingTemperature"
        Me.txtProposedByProductFusingTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedByProductFusingTemperature.TabIndex = 1
        Me.txtProposedByProductFusingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel167
        '
        Me.Panel167.Controls.Add(Me.cmdHelpByProductSpecificHeat)
        Me.Panel167.Controls.Add(Me.UcCoolByProductHeatCapacitySolid)
        Me.Panel167.Controls.Add(Me.lblXByProductSpecificHeatSolid)
        Me.Panel167.Controls.Add(Me.txtBaseByProductSpecificHeatSolid)
        Me.Panel167.Controls.Add(Me.txtProposedByProductSpecificHeatSolid)
        Me.Panel167.Location = New System.Drawing.Point(2, 184)
        Me.Panel167.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel167.Name = "Panel167"
        Me.Panel167.Size = New System.Drawing.Size(751, 20)
        Me.Panel167.TabIndex = 786
        '
        'cmdHelpByProductSpecificHeat
        '
        Me.cmdHelpByProductSpecificHeat.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpByProductSpecificHeat.Image = CType(resources.GetObject("cmdHelpByProductSpecificHeat.Image"), System.Drawing.Image)
        Me.cmdHelpByProductSpecificHeat.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpByProductSpecificHeat.Name = "cmdHelpByProductSpecificHeat"
        Me.cmdHelpByProductSpecificHeat.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpByProductSpecificHeat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpByProductSpecificHeat.TabIndex = 823
        Me.cmdHelpByProductSpecificHeat.TabStop = False
        '
        'UcCoolByProductHeatCapacitySolid
        '
        Me.UcCoolByProductHeatCapacitySolid.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolByProductHeatCapacitySolid.ConserveDefaultValue = False
        Me.UcCoolByProductHeatCapacitySolid.DefaultValue = "%"
        Me.UcCoolByProductHeatCapacitySolid.IgnoreComboBox = False
        Me.UcCoolByProductHeatCapacitySolid.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolByProductHeatCapacitySolid.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolByProductHeatCapacitySolid.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductHeatCapacitySolid.Name = "UcCoolByProductHeatCapacitySolid"
        Me.UcCoolByProductHeatCapacitySolid.ReadOnly = False
        Me.UcCoolByProductHeatCapacitySolid.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductHeatCapacitySolid.TabIndex = 2
        Me.UcCoolByProductHeatCapacitySolid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXByProductSpecificHeatSolid
        '
        Me.lblXByProductSpecificHeatSolid.AutoSize = True
        Me.lblXByProductSpecificHeatSolid.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXByProductSpecificHeatSolid.Location = New System.Drawing.Point(23, 3)
        Me.lblXByProductSpecificHeatSolid.Name = "lblXByProductSpecificHeatSolid"
        Me.lblXByProductSpecificHeatSolid.Size = New System.Drawing.Size(105, 13)
        Me.lblXByProductSpecificHeatSolid.TabIndex = 57
        Me.lblXByProductSpecificHeatSolid.Text = "Heat capacity (solid)"
        '
        'txtBaseByProductSpecificHeatSolid
        '
        Me.txtBaseByProductSpecificHeatSolid.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseByProductSpecificHeatSolid.Name = "txtBaseByProductHeatCapacitySolid"
        Me.txtBaseByProductSpecificHeatSolid.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseByProductSpecificHeatSolid.TabIndex = 0
        Me.txtBaseByProductSpecificHeatSolid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedByProductSpecificHeatSolid
        '
        Me.txtProposedByProductSpecificHeatSolid.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedByProductSpecificHeatSolid.Name = "txtProposedByProductHeatCapacitySolid"
        Me.txtProposedByProductSpecificHeatSolid.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedByProductSpecificHeatSolid.TabIndex = 1
        Me.txtProposedByProductSpecificHeatSolid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel171
        '
        Me.Panel171.Controls.Add(Me.cmdHelpByProductFlowRate)
        Me.Panel171.Controls.Add(Me.UcCoolByProductFlowrate)
        Me.Panel171.Controls.Add(Me.lblXByProductFlowrate)
        Me.Panel171.Controls.Add(Me.txtBaseByProductFlowrate)
        Me.Panel171.Controls.Add(Me.txtProposedByProductFlowrate)
        Me.Panel171.Location = New System.Drawing.Point(2, 92)
        Me.Panel171.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel171.Name = "Panel171"
        Me.Panel171.Size = New System.Drawing.Size(751, 20)
        Me.Panel171.TabIndex = 785
        '
        'cmdHelpByProductFlowRate
        '
        Me.cmdHelpByProductFlowRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpByProductFlowRate.Image = CType(resources.GetObject("cmdHelpByProductFlowRate.Image"), System.Drawing.Image)
        Me.cmdHelpByProductFlowRate.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpByProductFlowRate.Name = "cmdHelpByProductFlowRate"
        Me.cmdHelpByProductFlowRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpByProductFlowRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpByProductFlowRate.TabIndex = 823
        Me.cmdHelpByProductFlowRate.TabStop = False
        '
        'UcCoolByProductFlowrate
        '
        Me.UcCoolByProductFlowrate.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolByProductFlowrate.ConserveDefaultValue = False
        Me.UcCoolByProductFlowrate.DefaultValue = "kg/s"
        Me.UcCoolByProductFlowrate.IgnoreComboBox = False
        Me.UcCoolByProductFlowrate.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolByProductFlowrate.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolByProductFlowrate.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductFlowrate.Name = "UcCoolByProductFlowrate"
        Me.UcCoolByProductFlowrate.ReadOnly = False
        Me.UcCoolByProductFlowrate.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductFlowrate.TabIndex = 2
        Me.UcCoolByProductFlowrate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXByProductFlowrate
        '
        Me.lblXByProductFlowrate.AutoSize = True
        Me.lblXByProductFlowrate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXByProductFlowrate.Location = New System.Drawing.Point(23, 3)
        Me.lblXByProductFlowrate.Name = "lblXByProductFlowrate"
        Me.lblXByProductFlowrate.Size = New System.Drawing.Size(52, 13)
        Me.lblXByProductFlowrate.TabIndex = 57
        Me.lblXByProductFlowrate.Text = "Flow rate"
        '
        'txtBaseByProductFlowrate
        '
        Me.txtBaseByProductFlowrate.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseByProductFlowrate.Name = "txtBaseByProductFlowrate"
        Me.txtBaseByProductFlowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseByProductFlowrate.TabIndex = 0
        Me.txtBaseByProductFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedByProductFlowrate
        '
        Me.txtProposedByProductFlowrate.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedByProductFlowrate.Name = "txtProposedByProductFlowrate"
        Me.txtProposedByProductFlowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedByProductFlowrate.TabIndex = 1
        Me.txtProposedByProductFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel161
        '
        Me.Panel161.Controls.Add(Me.chkProposedHasByProduct)
        Me.Panel161.Controls.Add(Me.chkBaseHasByProduct)
        Me.Panel161.Controls.Add(Me.cmdHelpHasByProduct)
        Me.Panel161.Controls.Add(Me.lblXHasByProduct)
        Me.Panel161.Location = New System.Drawing.Point(2, 22)
        Me.Panel161.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel161.Name = "Panel161"
        Me.Panel161.Size = New System.Drawing.Size(751, 20)
        Me.Panel161.TabIndex = 784
        '
        'chkProposedHasByProduct
        '
        Me.chkProposedHasByProduct.AutoSize = True
        Me.chkProposedHasByProduct.Location = New System.Drawing.Point(648, 3)
        Me.chkProposedHasByProduct.Name = "chkProposedHasByProduct"
        Me.chkProposedHasByProduct.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedHasByProduct.TabIndex = 1
        Me.chkProposedHasByProduct.UseVisualStyleBackColor = True
        '
        'chkBaseHasByProduct
        '
        Me.chkBaseHasByProduct.AutoSize = True
        Me.chkBaseHasByProduct.Location = New System.Drawing.Point(490, 3)
        Me.chkBaseHasByProduct.Name = "chkBaseHasByProduct"
        Me.chkBaseHasByProduct.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseHasByProduct.TabIndex = 0
        Me.chkBaseHasByProduct.UseVisualStyleBackColor = True
        '
        'cmdHelpHasByProduct
        '
        Me.cmdHelpHasByProduct.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpHasByProduct.Image = CType(resources.GetObject("cmdHelpHasByProduct.Image"), System.Drawing.Image)
        Me.cmdHelpHasByProduct.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpHasByProduct.Name = "cmdHelpHasByProduct"
        Me.cmdHelpHasByProduct.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpHasByProduct.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpHasByProduct.TabIndex = 823
        Me.cmdHelpHasByProduct.TabStop = False
        '
        'lblXHasByProduct
        '
        Me.lblXHasByProduct.AutoSize = True
        Me.lblXHasByProduct.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHasByProduct.Location = New System.Drawing.Point(23, 3)
        Me.lblXHasByProduct.Name = "lblXHasByProduct"
        Me.lblXHasByProduct.Size = New System.Drawing.Size(59, 13)
        Me.lblXHasByProduct.TabIndex = 57
        Me.lblXHasByProduct.Text = "By product"
        '
        'Panel170
        '
        Me.Panel170.Controls.Add(Me.cmdHelpByProductCategory)
        Me.Panel170.Controls.Add(Me.lblXByProductCategory)
        Me.Panel170.Controls.Add(Me.cboBaseByProductCategory)
        Me.Panel170.Controls.Add(Me.cboProposedByProductCategory)
        Me.Panel170.Location = New System.Drawing.Point(2, 68)
        Me.Panel170.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel170.Name = "Panel170"
        Me.Panel170.Size = New System.Drawing.Size(751, 21)
        Me.Panel170.TabIndex = 1
        '
        'cmdHelpByProductCategory
        '
        Me.cmdHelpByProductCategory.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpByProductCategory.Image = CType(resources.GetObject("cmdHelpByProductCategory.Image"), System.Drawing.Image)
        Me.cmdHelpByProductCategory.Location = New System.Drawing.Point(736, 5)
        Me.cmdHelpByProductCategory.Name = "cmdHelpByProductCategory"
        Me.cmdHelpByProductCategory.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpByProductCategory.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpByProductCategory.TabIndex = 822
        Me.cmdHelpByProductCategory.TabStop = False
        '
        'lblXByProductCategory
        '
        Me.lblXByProductCategory.AutoSize = True
        Me.lblXByProductCategory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXByProductCategory.Location = New System.Drawing.Point(23, 4)
        Me.lblXByProductCategory.Name = "lblXByProductCategory"
        Me.lblXByProductCategory.Size = New System.Drawing.Size(52, 13)
        Me.lblXByProductCategory.TabIndex = 55
        Me.lblXByProductCategory.Text = "Category"
        '
        'cboBaseByProductCategory
        '
        Me.cboBaseByProductCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseByProductCategory.DropDownWidth = 152
        Me.cboBaseByProductCategory.FormattingEnabled = True
        Me.cboBaseByProductCategory.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseByProductCategory.Name = "cboBaseByProductCategory"
        Me.cboBaseByProductCategory.Size = New System.Drawing.Size(151, 21)
        Me.cboBaseByProductCategory.TabIndex = 0
        '
        'cboProposedByProductCategory
        '
        Me.cboProposedByProductCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedByProductCategory.DropDownWidth = 152
        Me.cboProposedByProductCategory.FormattingEnabled = True
        Me.cboProposedByProductCategory.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedByProductCategory.Name = "cboProposedByProductCategory"
        Me.cboProposedByProductCategory.Size = New System.Drawing.Size(151, 21)
        Me.cboProposedByProductCategory.TabIndex = 1
        '
        'Panel175
        '
        Me.Panel175.Controls.Add(Me.cmdHelpByProductDescription)
        Me.Panel175.Controls.Add(Me.lblXByProductDescription)
        Me.Panel175.Controls.Add(Me.txtBaseByProductDescription)
        Me.Panel175.Controls.Add(Me.txtProposedByProductDescription)
        Me.Panel175.Location = New System.Drawing.Point(2, 45)
        Me.Panel175.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel175.Name = "Panel175"
        Me.Panel175.Size = New System.Drawing.Size(751, 20)
        Me.Panel175.TabIndex = 0
        '
        'cmdHelpByProductDescription
        '
        Me.cmdHelpByProductDescription.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpByProductDescription.Image = CType(resources.GetObject("cmdHelpByProductDescription.Image"), System.Drawing.Image)
        Me.cmdHelpByProductDescription.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpByProductDescription.Name = "cmdHelpByProductDescription"
        Me.cmdHelpByProductDescription.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpByProductDescription.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpByProductDescription.TabIndex = 823
        Me.cmdHelpByProductDescription.TabStop = False
        '
        'lblXByProductDescription
        '
        Me.lblXByProductDescription.AutoSize = True
        Me.lblXByProductDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXByProductDescription.Location = New System.Drawing.Point(23, 3)
        Me.lblXByProductDescription.Name = "lblXByProductDescription"
        Me.lblXByProductDescription.Size = New System.Drawing.Size(100, 13)
        Me.lblXByProductDescription.TabIndex = 57
        Me.lblXByProductDescription.Text = "Material description"
        '
        'txtBaseByProductDescription
        '
        Me.txtBaseByProductDescription.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseByProductDescription.Name = "txtBaseByProductDescription"
        Me.txtBaseByProductDescription.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseByProductDescription.TabIndex = 0
        Me.txtBaseByProductDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedByProductDescription
        '
        Me.txtProposedByProductDescription.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedByProductDescription.Name = "txtProposedByProductDescription"
        Me.txtProposedByProductDescription.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedByProductDescription.TabIndex = 1
        Me.txtProposedByProductDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel169
        '
        Me.Panel169.Controls.Add(Me.cmdHelpByProductTemperature)
        Me.Panel169.Controls.Add(Me.UcCoolByProductTemperature)
        Me.Panel169.Controls.Add(Me.lblXByProductTemperature)
        Me.Panel169.Controls.Add(Me.txtBaseByProductTemperature)
        Me.Panel169.Controls.Add(Me.txtProposedByProductTemperature)
        Me.Panel169.Location = New System.Drawing.Point(2, 115)
        Me.Panel169.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel169.Name = "Panel169"
        Me.Panel169.Size = New System.Drawing.Size(751, 20)
        Me.Panel169.TabIndex = 2
        '
        'cmdHelpByProductTemperature
        '
        Me.cmdHelpByProductTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpByProductTemperature.Image = CType(resources.GetObject("cmdHelpByProductTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpByProductTemperature.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpByProductTemperature.Name = "cmdHelpByProductTemperature"
        Me.cmdHelpByProductTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpByProductTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpByProductTemperature.TabIndex = 823
        Me.cmdHelpByProductTemperature.TabStop = False
        '
        'UcCoolByProductTemperature
        '
        Me.UcCoolByProductTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolByProductTemperature.ConserveDefaultValue = False
        Me.UcCoolByProductTemperature.DefaultValue = "C"
        Me.UcCoolByProductTemperature.IgnoreComboBox = False
        Me.UcCoolByProductTemperature.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolByProductTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolByProductTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductTemperature.Name = "UcCoolByProductTemperature"
        Me.UcCoolByProductTemperature.ReadOnly = False
        Me.UcCoolByProductTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductTemperature.TabIndex = 2
        Me.UcCoolByProductTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXByProductTemperature
        '
        Me.lblXByProductTemperature.AutoSize = True
        Me.lblXByProductTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXByProductTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXByProductTemperature.Name = "lblXByProductTemperature"
        Me.lblXByProductTemperature.Size = New System.Drawing.Size(69, 13)
        Me.lblXByProductTemperature.TabIndex = 57
        Me.lblXByProductTemperature.Text = "Temperature"
        '
        'txtBaseByProductTemperature
        '
        Me.txtBaseByProductTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseByProductTemperature.Name = "txtBaseByProductTemperature"
        Me.txtBaseByProductTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseByProductTemperature.TabIndex = 0
        Me.txtBaseByProductTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedByProductTemperature
        '
        Me.txtProposedByProductTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedByProductTemperature.Name = "txtProposedByProductTemperature"
        Me.txtProposedByProductTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedByProductTemperature.TabIndex = 1
        Me.txtProposedByProductTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel168
        '
        Me.Panel168.Controls.Add(Me.cmdHelpByProductSolidSpecificHeat)
        Me.Panel168.Controls.Add(Me.UcCoolByProductHeatCapacityOutlet)
        Me.Panel168.Controls.Add(Me.lblXByProductSpecificHeatOutlet)
        Me.Panel168.Controls.Add(Me.txtBaseByProductSpecificHeatOutlet)
        Me.Panel168.Controls.Add(Me.txtProposedByProductSpecificHeatOutlet)
        Me.Panel168.Location = New System.Drawing.Point(2, 207)
        Me.Panel168.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel168.Name = "Panel168"
        Me.Panel168.Size = New System.Drawing.Size(751, 20)
        Me.Panel168.TabIndex = 7
        '
        'cmdHelpByProductSolidSpecificHeat
        '
        Me.cmdHelpByProductSolidSpecificHeat.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpByProductSolidSpecificHeat.Image = CType(resources.GetObject("cmdHelpByProductSolidSpecificHeat.Image"), System.Drawing.Image)
        Me.cmdHelpByProductSolidSpecificHeat.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpByProductSolidSpecificHeat.Name = "cmdHelpByProductSolidSpecificHeat"
        Me.cmdHelpByProductSolidSpecificHeat.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpByProductSolidSpecificHeat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpByProductSolidSpecificHeat.TabIndex = 823
        Me.cmdHelpByProductSolidSpecificHeat.TabStop = False
        '
        'UcCoolByProductHeatCapacityOutlet
        '
        Me.UcCoolByProductHeatCapacityOutlet.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolByProductHeatCapacityOutlet.ConserveDefaultValue = False
        Me.UcCoolByProductHeatCapacityOutlet.DefaultValue = "%"
        Me.UcCoolByProductHeatCapacityOutlet.IgnoreComboBox = False
        Me.UcCoolByProductHeatCapacityOutlet.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolByProductHeatCapacityOutlet.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolByProductHeatCapacityOutlet.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductHeatCapacityOutlet.Name = "UcCoolByProductHeatCapacityOutlet"
        Me.UcCoolByProductHeatCapacityOutlet.ReadOnly = False
        Me.UcCoolByProductHeatCapacityOutlet.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductHeatCapacityOutlet.TabIndex = 2
        Me.UcCoolByProductHeatCapacityOutlet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXByProductSpecificHeatOutlet
        '
        Me.lblXByProductSpecificHeatOutlet.AutoSize = True
        Me.lblXByProductSpecificHeatOutlet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXByProductSpecificHeatOutlet.Location = New System.Drawing.Point(23, 3)
        Me.lblXByProductSpecificHeatOutlet.Name = "lblXByProductSpecificHeatOutlet"
        Me.lblXByProductSpecificHeatOutlet.Size = New System.Drawing.Size(112, 13)
        Me.lblXByProductSpecificHeatOutlet.TabIndex = 57
        Me.lblXByProductSpecificHeatOutlet.Text = "Heat capacity (outlet)"
        '
        'txtBaseByProductSpecificHeatOutlet
        '
        Me.txtBaseByProductSpecificHeatOutlet.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseByProductSpecificHeatOutlet.Name = "txtBaseByProductHeatCapacityOutlet"
        Me.txtBaseByProductSpecificHeatOutlet.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseByProductSpecificHeatOutlet.TabIndex = 0
        Me.txtBaseByProductSpecificHeatOutlet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedByProductSpecificHeatOutlet
        '
        Me.txtProposedByProductSpecificHeatOutlet.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedByProductSpecificHeatOutlet.Name = "txtProposedByProductHeatCapacityOutlet"
        Me.txtProposedByProductSpecificHeatOutlet.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedByProductSpecificHeatOutlet.TabIndex = 1
        Me.txtProposedByProductSpecificHeatOutlet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel174
        '
        Me.Panel174.Controls.Add(Me.cmdHelpByProductFusingLatentHeat)
        Me.Panel174.Controls.Add(Me.UcCoolByProductFusingLatentHeat)
        Me.Panel174.Controls.Add(Me.lblXByProductFusingLatentHeat)
        Me.Panel174.Controls.Add(Me.txtBaseByProductFusingLatentHeat)
        Me.Panel174.Controls.Add(Me.txtProposedByProductFusingLatentHeat)
        Me.Panel174.Location = New System.Drawing.Point(2, 161)
        Me.Panel174.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel174.Name = "Panel174"
        Me.Panel174.Size = New System.Drawing.Size(751, 20)
        Me.Panel174.TabIndex = 5
        '
        'cmdHelpByProductFusingLatentHeat
        '
        Me.cmdHelpByProductFusingLatentHeat.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpByProductFusingLatentHeat.Image = CType(resources.GetObject("cmdHelpByProductFusingLatentHeat.Image"), System.Drawing.Image)
        Me.cmdHelpByProductFusingLatentHeat.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpByProductFusingLatentHeat.Name = "cmdHelpByProductFusingLatentHeat"
        Me.cmdHelpByProductFusingLatentHeat.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpByProductFusingLatentHeat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpByProductFusingLatentHeat.TabIndex = 823
        Me.cmdHelpByProductFusingLatentHeat.TabStop = False
        '
        'UcCoolByProductFusingLatentHeat
        '
        Me.UcCoolByProductFusingLatentHeat.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolByProductFusingLatentHeat.ConserveDefaultValue = False
        Me.UcCoolByProductFusingLatentHeat.DefaultValue = "kJ/kg"
        Me.UcCoolByProductFusingLatentHeat.IgnoreComboBox = False
        Me.UcCoolByProductFusingLatentHeat.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolByProductFusingLatentHeat.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolByProductFusingLatentHeat.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductFusingLatentHeat.Name = "UcCoolByProductFusingLatentHeat"
        Me.UcCoolByProductFusingLatentHeat.ReadOnly = False
        Me.UcCoolByProductFusingLatentHeat.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolByProductFusingLatentHeat.TabIndex = 2
        Me.UcCoolByProductFusingLatentHeat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXByProductFusingLatentHeat
        '
        Me.lblXByProductFusingLatentHeat.AutoSize = True
        Me.lblXByProductFusingLatentHeat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXByProductFusingLatentHeat.Location = New System.Drawing.Point(23, 3)
        Me.lblXByProductFusingLatentHeat.Name = "lblXByProductFusingLatentHeat"
        Me.lblXByProductFusingLatentHeat.Size = New System.Drawing.Size(94, 13)
        Me.lblXByProductFusingLatentHeat.TabIndex = 57
        Me.lblXByProductFusingLatentHeat.Text = "Fusing latent heat"
        '
        'txtBaseByProductFusingLatentHeat
        '
        Me.txtBaseByProductFusingLatentHeat.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseByProductFusingLatentHeat.Name = "txtBaseByProductFusingLatentHeat"
        Me.txtBaseByProductFusingLatentHeat.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseByProductFusingLatentHeat.TabIndex = 0
        Me.txtBaseByProductFusingLatentHeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedByProductFusingLatentHeat
        '
        Me.txtProposedByProductFusingLatentHeat.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedByProductFusingLatentHeat.Name = "txtProposedByProductFusingLatentHeat"
        Me.txtProposedByProductFusingLatentHeat.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedByProductFusingLatentHeat.TabIndex = 1
        Me.txtProposedByProductFusingLatentHeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmByProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(763, 268)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.UcCollapsiblePanelByProduct)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmByProducts"
        Me.Text = "frmByProducts"
        Me.UcCollapsiblePanelByProduct.ResumeLayout(False)
        Me.Panel172.ResumeLayout(False)
        Me.Panel172.PerformLayout()
        CType(Me.cmdHelpByProductFusingTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel167.ResumeLayout(False)
        Me.Panel167.PerformLayout()
        CType(Me.cmdHelpByProductSpecificHeat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel171.ResumeLayout(False)
        Me.Panel171.PerformLayout()
        CType(Me.cmdHelpByProductFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel161.ResumeLayout(False)
        Me.Panel161.PerformLayout()
        CType(Me.cmdHelpHasByProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel170.ResumeLayout(False)
        Me.Panel170.PerformLayout()
        CType(Me.cmdHelpByProductCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel175.ResumeLayout(False)
        Me.Panel175.PerformLayout()
        CType(Me.cmdHelpByProductDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel169.ResumeLayout(False)
        Me.Panel169.PerformLayout()
        CType(Me.cmdHelpByProductTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel168.ResumeLayout(False)
        Me.Panel168.PerformLayout()
        CType(Me.cmdHelpByProductSolidSpecificHeat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel174.ResumeLayout(False)
        Me.Panel174.PerformLayout()
        CType(Me.cmdHelpByProductFusingLatentHeat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcCollapsiblePanelByProduct As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel169 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpByProductTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolByProductTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXByProductTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseByProductTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedByProductTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel168 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpByProductSolidSpecificHeat As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolByProductHeatCapacityOutlet As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXByProductSpecificHeatOutlet As System.Windows.Forms.Label
    Friend WithEvents txtBaseByProductSpecificHeatOutlet As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedByProductSpecificHeatOutlet As System.Windows.Forms.TextBox
    Friend WithEvents Panel170 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpByProductCategory As System.Windows.Forms.PictureBox
    Friend WithEvents lblXByProductCategory As System.Windows.Forms.Label
    Friend WithEvents cboBaseByProductCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cboProposedByProductCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Panel175 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpByProductDescription As System.Windows.Forms.PictureBox
    Friend WithEvents lblXByProductDescription As System.Windows.Forms.Label
    Friend WithEvents txtBaseByProductDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedByProductDescription As System.Windows.Forms.TextBox
    Friend WithEvents Panel174 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpByProductFusingLatentHeat As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolByProductFusingLatentHeat As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXByProductFusingLatentHeat As System.Windows.Forms.Label
    Friend WithEvents txtBaseByProductFusingLatentHeat As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedByProductFusingLatentHeat As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Panel161 As System.Windows.Forms.Panel
    Friend WithEvents chkProposedHasByProduct As System.Windows.Forms.CheckBox
    Friend WithEvents chkBaseHasByProduct As System.Windows.Forms.CheckBox
    Friend WithEvents cmdHelpHasByProduct As System.Windows.Forms.PictureBox
    Friend WithEvents lblXHasByProduct As System.Windows.Forms.Label
    Friend WithEvents Panel171 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpByProductFlowRate As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolByProductFlowrate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXByProductFlowrate As System.Windows.Forms.Label
    Friend WithEvents txtBaseByProductFlowrate As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedByProductFlowrate As System.Windows.Forms.TextBox
    Friend WithEvents Panel167 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpByProductSpecificHeat As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolByProductHeatCapacitySolid As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXByProductSpecificHeatSolid As System.Windows.Forms.Label
    Friend WithEvents txtBaseByProductSpecificHeatSolid As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedByProductSpecificHeatSolid As System.Windows.Forms.TextBox
    Friend WithEvents Panel172 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpByProductFusingTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolByProductMeltingPoint As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXByProductFusingTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseByProductFusingTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedByProductFusingTemperature As System.Windows.Forms.TextBox
End Class
End Namespace
