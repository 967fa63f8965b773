Namespace GeneralInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartPageAvecFour
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartPageAvecFour))
        Me.PanelHeader = New CustomPanelControl.CustomPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdBoiler = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdBlowdown = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdEconomizer = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdFlashRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.CustomPanel1 = New CustomPanelControl.CustomPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbBoiler = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.CustomPanel2 = New CustomPanelControl.CustomPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdCompressorRefri = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdDesuperheater = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdOilcooler = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdSubcooler = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdSupercharger = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.CustomPanel3 = New CustomPanelControl.CustomPanel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lbRefrigeration = New System.Windows.Forms.Label()
        Me.CustomPanel4 = New CustomPanelControl.CustomPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdCompressorCompression = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdCoolingSystem = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.CustomPanel5 = New CustomPanelControl.CustomPanel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lbCompression = New System.Windows.Forms.Label()
        Me.CustomPanel6 = New CustomPanelControl.CustomPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdExchangerData = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdStreamData = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdImportFromExcel = New System.Windows.Forms.LinkLabel()
        Me.cmdImportFromUtility = New System.Windows.Forms.LinkLabel()
        Me.CustomPanel7 = New CustomPanelControl.CustomPanel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.lbPinchAnalysis = New System.Windows.Forms.Label()
        Me.PanelGettingStarted = New CustomPanelControl.CustomPanel()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbAboutText = New System.Windows.Forms.Label()
        Me.lbIntegrationPurpose = New System.Windows.Forms.Label()
        Me.CustomPanel9 = New CustomPanelControl.CustomPanel()
        Me.lbAbout = New System.Windows.Forms.Label()
        Me.CustomPanel10 = New CustomPanelControl.CustomPanel()
        Me.CustomPanel11 = New CustomPanelControl.CustomPanel()
        Me.lbRecentProjects = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelRecentProjects = New System.Windows.Forms.FlowLayoutPanel()
        Me.IconLabel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.IconLabel3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.IconLabel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.IconLabel5 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdNewProject = New System.Windows.Forms.LinkLabel()
        Me.cmdOpenProject = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbBanner = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.VerticalLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Arrow3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow()
        Me.Arrow5 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow()
        Me.Arrow2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow()
        Me.Arrow1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow()
        Me.CustomPanel8 = New CustomPanelControl.CustomPanel()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdFurnace = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.cmdFurnaceEconomizer = New GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel()
        Me.CustomPanel12 = New CustomPanelControl.CustomPanel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.lblFurnace = New System.Windows.Forms.Label()
        Me.Arrow4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow()
        Me.PanelHeader.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.CustomPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel2.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.CustomPanel3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.CustomPanel5.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel6.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.CustomPanel7.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGettingStarted.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.CustomPanel9.SuspendLayout()
        Me.CustomPanel10.SuspendLayout()
        Me.CustomPanel11.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.PanelRecentProjects.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pbBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.CustomPanel8.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.CustomPanel12.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelHeader
        '
        Me.PanelHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelHeader.BackColor2 = System.Drawing.Color.White
        Me.PanelHeader.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.PanelHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHeader.BorderWidth = 2
        Me.PanelHeader.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelHeader.Controls.Add(Me.CustomPanel1)
        Me.PanelHeader.Curvature = 20
        Me.PanelHeader.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.PanelHeader.Location = New System.Drawing.Point(208, 89)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.Size = New System.Drawing.Size(251, 278)
        Me.PanelHeader.TabIndex = 784
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdBoiler)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdBlowdown)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdEconomizer)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdFlashRecovery)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 79)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(25, 15, 0, 0)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(251, 199)
        Me.FlowLayoutPanel1.TabIndex = 786
        '
        'cmdBoiler
        '
        Me.cmdBoiler.AutoSize = True
        Me.cmdBoiler.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBoiler.BackColor = System.Drawing.Color.Transparent
        Me.cmdBoiler.Caption = "Chaudière à vapeur"
        Me.cmdBoiler.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBoiler.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.boiler_16x16px
        Me.cmdBoiler.Location = New System.Drawing.Point(28, 18)
        Me.cmdBoiler.Name = "cmdBoiler"
        Me.cmdBoiler.Size = New System.Drawing.Size(119, 16)
        Me.cmdBoiler.TabIndex = 797
        Me.cmdBoiler.Tag = ""
        Me.cmdBoiler.ToolTip = ""
        '
        'cmdBlowdown
        '
        Me.cmdBlowdown.AutoSize = True
        Me.cmdBlowdown.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBlowdown.BackColor = System.Drawing.Color.Transparent
        Me.cmdBlowdown.Caption = "Récupérateur de chaleur des purges"
        Me.cmdBlowdown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBlowdown.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.blowdown_16x16px
        Me.cmdBlowdown.Location = New System.Drawing.Point(28, 40)
        Me.cmdBlowdown.Name = "cmdBlowdown"
        Me.cmdBlowdown.Size = New System.Drawing.Size(199, 16)
        Me.cmdBlowdown.TabIndex = 800
        Me.cmdBlowdown.Tag = ""
        Me.cmdBlowdown.ToolTip = ""
        '
        'cmdEconomizer
        '
        Me.cmdEconomizer.AutoSize = True
        Me.cmdEconomizer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdEconomizer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEconomizer.Caption = "Économiseur à condensation"
        Me.cmdEconomizer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdEconomizer.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.economizer_16x16px
        Me.cmdEconomizer.Location = New System.Drawing.Point(28, 62)
        Me.cmdEconomizer.Name = "cmdEconomizer"
        Me.cmdEconomizer.Size = New System.Drawing.Size(163, 16)
        Me.cmdEconomizer.TabIndex = 801
        Me.cmdEconomizer.Tag = ""
        Me.cmdEconomizer.ToolTip = ""
        '
        'cmdFlashRecovery
        '
        Me.cmdFlashRecovery.AutoSize = True
        Me.cmdFlashRecovery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdFlashRecovery.BackColor = System.Drawing.Color.Transparent
        Me.cmdFlashRecovery.Caption = "Récupérateur de vapeur de détente"
        Me.cmdFlashRecovery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFlashRecovery.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.Flash_Recovery_16x16px_png
        Me.cmdFlashRecovery.Location = New System.Drawing.Point(28, 84)
        Me.cmdFlashRecovery.Name = "cmdFlashRecovery"
        Me.cmdFlashRecovery.Size = New System.Drawing.Size(196, 16)
        Me.cmdFlashRecovery.TabIndex = 802
        Me.cmdFlashRecovery.Tag = ""
        Me.cmdFlashRecovery.ToolTip = ""
        '
        'CustomPanel1
        '
        Me.CustomPanel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel1.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel1.BorderWidth = 2
        Me.CustomPanel1.Controls.Add(Me.PictureBox1)
        Me.CustomPanel1.Controls.Add(Me.lbBoiler)
        Me.CustomPanel1.Curvature = 20
        Me.CustomPanel1.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.CustomPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomPanel1.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel1.Location = New System.Drawing.Point(0, 0)
        Me.CustomPanel1.Name = "CustomPanel1"
        Me.CustomPanel1.Size = New System.Drawing.Size(251, 79)
        Me.CustomPanel1.TabIndex = 786
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.boiler_32x32px
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(251, 43)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 785
        Me.PictureBox1.TabStop = False
        '
        'lbBoiler
        '
        Me.lbBoiler.BackColor = System.Drawing.Color.Transparent
        Me.lbBoiler.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbBoiler.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBoiler.ForeColor = System.Drawing.Color.Navy
        Me.lbBoiler.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbBoiler.Location = New System.Drawing.Point(0, 28)
        Me.lbBoiler.Name = "lbBoiler"
        Me.lbBoiler.Size = New System.Drawing.Size(251, 51)
        Me.lbBoiler.TabIndex = 0
        Me.lbBoiler.Text = "Chaudière à vapeur"
        Me.lbBoiler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'CustomPanel2
        '
        Me.CustomPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel2.BackColor2 = System.Drawing.Color.White
        Me.CustomPanel2.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel2.BorderWidth = 2
        Me.CustomPanel2.Controls.Add(Me.FlowLayoutPanel2)
        Me.CustomPanel2.Controls.Add(Me.CustomPanel3)
        Me.CustomPanel2.Curvature = 20
        Me.CustomPanel2.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel2.Location = New System.Drawing.Point(208, 374)
        Me.CustomPanel2.Name = "CustomPanel2"
        Me.CustomPanel2.Size = New System.Drawing.Size(251, 260)
        Me.CustomPanel2.TabIndex = 785
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdCompressorRefri)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdDesuperheater)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdOilcooler)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdSubcooler)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdSupercharger)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 79)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Padding = New System.Windows.Forms.Padding(25, 15, 0, 0)
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(251, 181)
        Me.FlowLayoutPanel2.TabIndex = 786
        '
        'cmdCompressorRefri
        '
        Me.cmdCompressorRefri.AutoSize = True
        Me.cmdCompressorRefri.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCompressorRefri.BackColor = System.Drawing.Color.Transparent
        Me.cmdCompressorRefri.Caption = "Compresseur"
        Me.cmdCompressorRefri.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCompressorRefri.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.compressor_refri_16x16px
        Me.cmdCompressorRefri.Location = New System.Drawing.Point(28, 18)
        Me.cmdCompressorRefri.Name = "cmdCompressorRefri"
        Me.cmdCompressorRefri.Size = New System.Drawing.Size(87, 16)
        Me.cmdCompressorRefri.TabIndex = 798
        Me.cmdCompressorRefri.Tag = ""
        Me.cmdCompressorRefri.ToolTip = ""
        '
        'cmdDesuperheater
        '
        Me.cmdDesuperheater.AutoSize = True
        Me.cmdDesuperheater.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdDesuperheater.BackColor = System.Drawing.Color.Transparent
        Me.cmdDesuperheater.Caption = "Désurchauffeur"
        Me.cmdDesuperheater.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDesuperheater.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.desuperheater_16x16px
        Me.cmdDesuperheater.Location = New System.Drawing.Point(28, 40)
        Me.cmdDesuperheater.Name = "cmdDesuperheater"
        Me.cmdDesuperheater.Size = New System.Drawing.Size(99, 16)
        Me.cmdDesuperheater.TabIndex = 799
        Me.cmdDesuperheater.Tag = ""
        Me.cmdDesuperheater.ToolTip = ""
        '
        'cmdOilcooler
        '
        Me.cmdOilcooler.AutoSize = True
        Me.cmdOilcooler.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdOilcooler.BackColor = System.Drawing.Color.Transparent
        Me.cmdOilcooler.Caption = "Refroidisseur d'huile"
        Me.cmdOilcooler.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOilcooler.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.oilcooler_16x16px
        Me.cmdOilcooler.Location = New System.Drawing.Point(28, 62)
        Me.cmdOilcooler.Name = "cmdOilcooler"
        Me.cmdOilcooler.Size = New System.Drawing.Size(120, 16)
        Me.cmdOilcooler.TabIndex = 801
        Me.cmdOilcooler.Tag = ""
        Me.cmdOilcooler.ToolTip = ""
        '
        'cmdSubcooler
        '
        Me.cmdSubcooler.AutoSize = True
        Me.cmdSubcooler.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSubcooler.BackColor = System.Drawing.Color.Transparent
        Me.cmdSubcooler.Caption = "Sous-refroidisseur"
        Me.cmdSubcooler.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSubcooler.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.subcooler_16x16px
        Me.cmdSubcooler.Location = New System.Drawing.Point(28, 84)
        Me.cmdSubcooler.Name = "cmdSubcooler"
        Me.cmdSubcooler.Size = New System.Drawing.Size(109, 16)
        Me.cmdSubcooler.TabIndex = 800
        Me.cmdSubcooler.Tag = ""
        Me.cmdSubcooler.ToolTip = ""
        '
        'cmdSupercharger
        '
        Me.cmdSupercharger.AutoSize = True
        Me.cmdSupercharger.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSupercharger.BackColor = System.Drawing.Color.Transparent
        Me.cmdSupercharger.Caption = "Surpresseur"
        Me.cmdSupercharger.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSupercharger.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.supercharger_16x16px
        Me.cmdSupercharger.Location = New System.Drawing.Point(28, 106)
        Me.cmdSupercharger.Name = "cmdSupercharger"
        Me.cmdSupercharger.Size = New System.Drawing.Size(82, 16)
        Me.cmdSupercharger.TabIndex = 802
        Me.cmdSupercharger.Tag = ""
        Me.cmdSupercharger.ToolTip = ""
        '
        'CustomPanel3
        '
        Me.CustomPanel3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel3.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel3.BorderWidth = 2
        Me.CustomPanel3.Controls.Add(Me.PictureBox2)
        Me.CustomPanel3.Controls.Add(Me.lbRefrigeration)
        Me.CustomPanel3.Curvature = 20
        Me.CustomPanel3.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.CustomPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomPanel3.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel3.Location = New System.Drawing.Point(0, 0)
        Me.CustomPanel3.Name = "CustomPanel3"
        Me.CustomPanel3.Size = New System.Drawing.Size(251, 79)
        Me.CustomPanel3.TabIndex = 786
        '
        'PictureBox2
        '
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox2.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.Compressor_Refri_32x32px_png
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(251, 43)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 785
        Me.PictureBox2.TabStop = False
        '
        'lbRefrigeration
        '
        Me.lbRefrigeration.BackColor = System.Drawing.Color.Transparent
        Me.lbRefrigeration.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbRefrigeration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRefrigeration.ForeColor = System.Drawing.Color.Navy
        Me.lbRefrigeration.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbRefrigeration.Location = New System.Drawing.Point(0, 28)
        Me.lbRefrigeration.Name = "lbRefrigeration"
        Me.lbRefrigeration.Size = New System.Drawing.Size(251, 51)
        Me.lbRefrigeration.TabIndex = 0
        Me.lbRefrigeration.Text = "Réfrigération"
        Me.lbRefrigeration.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CustomPanel4
        '
        Me.CustomPanel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel4.BackColor2 = System.Drawing.Color.White
        Me.CustomPanel4.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel4.BorderWidth = 2
        Me.CustomPanel4.Controls.Add(Me.FlowLayoutPanel3)
        Me.CustomPanel4.Controls.Add(Me.CustomPanel5)
        Me.CustomPanel4.Curvature = 20
        Me.CustomPanel4.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel4.Location = New System.Drawing.Point(568, 84)
        Me.CustomPanel4.Name = "CustomPanel4"
        Me.CustomPanel4.Size = New System.Drawing.Size(251, 151)
        Me.CustomPanel4.TabIndex = 786
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.cmdCompressorCompression)
        Me.FlowLayoutPanel3.Controls.Add(Me.cmdCoolingSystem)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(0, 79)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Padding = New System.Windows.Forms.Padding(25, 15, 0, 0)
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(251, 72)
        Me.FlowLayoutPanel3.TabIndex = 786
        '
        'cmdCompressorCompression
        '
        Me.cmdCompressorCompression.AutoSize = True
        Me.cmdCompressorCompression.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCompressorCompression.BackColor = System.Drawing.Color.Transparent
        Me.cmdCompressorCompression.Caption = "Compresseur"
        Me.cmdCompressorCompression.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCompressorCompression.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.compressor_air_16x16px
        Me.cmdCompressorCompression.Location = New System.Drawing.Point(28, 18)
        Me.cmdCompressorCompression.Name = "cmdCompressorCompression"
        Me.cmdCompressorCompression.Size = New System.Drawing.Size(87, 16)
        Me.cmdCompressorCompression.TabIndex = 796
        Me.cmdCompressorCompression.Tag = ""
        Me.cmdCompressorCompression.ToolTip = "Compresseur"
        '
        'cmdCoolingSystem
        '
        Me.cmdCoolingSystem.AutoSize = True
        Me.cmdCoolingSystem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCoolingSystem.BackColor = System.Drawing.Color.Transparent
        Me.cmdCoolingSystem.Caption = "Système de refroidissement"
        Me.cmdCoolingSystem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCoolingSystem.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.CoolingSystem_16x16px
        Me.cmdCoolingSystem.Location = New System.Drawing.Point(28, 40)
        Me.cmdCoolingSystem.Name = "cmdCoolingSystem"
        Me.cmdCoolingSystem.Size = New System.Drawing.Size(154, 16)
        Me.cmdCoolingSystem.TabIndex = 797
        Me.cmdCoolingSystem.Tag = ""
        Me.cmdCoolingSystem.ToolTip = "Système de refroidissement"
        '
        'CustomPanel5
        '
        Me.CustomPanel5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel5.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel5.BorderWidth = 2
        Me.CustomPanel5.Controls.Add(Me.PictureBox3)
        Me.CustomPanel5.Controls.Add(Me.lbCompression)
        Me.CustomPanel5.Curvature = 20
        Me.CustomPanel5.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.CustomPanel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomPanel5.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel5.Location = New System.Drawing.Point(0, 0)
        Me.CustomPanel5.Name = "CustomPanel5"
        Me.CustomPanel5.Size = New System.Drawing.Size(251, 79)
        Me.CustomPanel5.TabIndex = 786
        '
        'PictureBox3
        '
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox3.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.Compressor_Air_32x32px_png
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(251, 43)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 785
        Me.PictureBox3.TabStop = False
        '
        'lbCompression
        '
        Me.lbCompression.BackColor = System.Drawing.Color.Transparent
        Me.lbCompression.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbCompression.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCompression.ForeColor = System.Drawing.Color.Navy
        Me.lbCompression.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbCompression.Location = New System.Drawing.Point(0, 28)
        Me.lbCompression.Name = "lbCompression"
        Me.lbCompression.Size = New System.Drawing.Size(251, 51)
        Me.lbCompression.TabIndex = 0
        Me.lbCompression.Text = "Compression"
        Me.lbCompression.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CustomPanel6
        '
        Me.CustomPanel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel6.BackColor2 = System.Drawing.Color.White
        Me.CustomPanel6.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel6.BorderWidth = 2
        Me.CustomPanel6.Controls.Add(Me.FlowLayoutPanel4)
        Me.CustomPanel6.Controls.Add(Me.CustomPanel7)
        Me.CustomPanel6.Curvature = 20
        Me.CustomPanel6.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel6.Location = New System.Drawing.Point(568, 413)
        Me.CustomPanel6.Name = "CustomPanel6"
        Me.CustomPanel6.Size = New System.Drawing.Size(259, 221)
        Me.CustomPanel6.TabIndex = 787
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdExchangerData)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdStreamData)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdImportFromExcel)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdImportFromUtility)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel4.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(0, 79)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Padding = New System.Windows.Forms.Padding(25, 15, 0, 0)
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(259, 142)
        Me.FlowLayoutPanel4.TabIndex = 786
        '
        'cmdExchangerData
        '
        Me.cmdExchangerData.AutoSize = True
        Me.cmdExchangerData.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdExchangerData.BackColor = System.Drawing.Color.Transparent
        Me.cmdExchangerData.Caption = "Données sur les échangeurs"
        Me.cmdExchangerData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExchangerData.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.diagnostic_16x16px
        Me.cmdExchangerData.Location = New System.Drawing.Point(28, 18)
        Me.cmdExchangerData.Name = "cmdExchangerData"
        Me.cmdExchangerData.Size = New System.Drawing.Size(161, 16)
        Me.cmdExchangerData.TabIndex = 797
        Me.cmdExchangerData.Tag = ""
        Me.cmdExchangerData.ToolTip = "Compresseur"
        '
        'cmdStreamData
        '
        Me.cmdStreamData.AutoSize = True
        Me.cmdStreamData.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdStreamData.BackColor = System.Drawing.Color.Transparent
        Me.cmdStreamData.Caption = "Données sur les courants"
        Me.cmdStreamData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdStreamData.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.diagnostic_16x16px
        Me.cmdStreamData.Location = New System.Drawing.Point(28, 40)
        Me.cmdStreamData.Name = "cmdStreamData"
        Me.cmdStreamData.Size = New System.Drawing.Size(146, 16)
        Me.cmdStreamData.TabIndex = 798
        Me.cmdStreamData.Tag = ""
        Me.cmdStreamData.ToolTip = "Compresseur"
        '
        'cmdImportFromExcel
        '
        Me.cmdImportFromExcel.AutoSize = True
        Me.cmdImportFromExcel.Location = New System.Drawing.Point(28, 59)
        Me.cmdImportFromExcel.MinimumSize = New System.Drawing.Size(0, 22)
        Me.cmdImportFromExcel.Name = "cmdImportFromExcel"
        Me.cmdImportFromExcel.Size = New System.Drawing.Size(126, 22)
        Me.cmdImportFromExcel.TabIndex = 788
        Me.cmdImportFromExcel.TabStop = True
        Me.cmdImportFromExcel.Text = "Importer à partir d'Excel..."
        Me.cmdImportFromExcel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdImportFromUtility
        '
        Me.cmdImportFromUtility.AutoSize = True
        Me.cmdImportFromUtility.Location = New System.Drawing.Point(28, 81)
        Me.cmdImportFromUtility.MinimumSize = New System.Drawing.Size(0, 30)
        Me.cmdImportFromUtility.Name = "cmdImportFromUtility"
        Me.cmdImportFromUtility.Size = New System.Drawing.Size(190, 30)
        Me.cmdImportFromUtility.TabIndex = 789
        Me.cmdImportFromUtility.TabStop = True
        Me.cmdImportFromUtility.Text = "Importer à partir des systèmes d'utilité..."
        Me.cmdImportFromUtility.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomPanel7
        '
        Me.CustomPanel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.CustomPanel7.BackColor2 = System.Drawing.Color.White
        Me.CustomPanel7.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel7.BorderWidth = 2
        Me.CustomPanel7.Controls.Add(Me.PictureBox4)
        Me.CustomPanel7.Controls.Add(Me.lbPinchAnalysis)
        Me.CustomPanel7.Curvature = 20
        Me.CustomPanel7.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.CustomPanel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomPanel7.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel7.Location = New System.Drawing.Point(0, 0)
        Me.CustomPanel7.Name = "CustomPanel7"
        Me.CustomPanel7.Size = New System.Drawing.Size(259, 79)
        Me.CustomPanel7.TabIndex = 786
        '
        'PictureBox4
        '
        Me.PictureBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox4.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.Analysis_32x32px
        Me.PictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(259, 43)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox4.TabIndex = 785
        Me.PictureBox4.TabStop = False
        '
        'lbPinchAnalysis
        '
        Me.lbPinchAnalysis.BackColor = System.Drawing.Color.Transparent
        Me.lbPinchAnalysis.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbPinchAnalysis.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPinchAnalysis.ForeColor = System.Drawing.Color.Navy
        Me.lbPinchAnalysis.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbPinchAnalysis.Location = New System.Drawing.Point(0, 28)
        Me.lbPinchAnalysis.Name = "lbPinchAnalysis"
        Me.lbPinchAnalysis.Size = New System.Drawing.Size(259, 51)
        Me.lbPinchAnalysis.TabIndex = 0
        Me.lbPinchAnalysis.Text = "Analyse de pincement"
        Me.lbPinchAnalysis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelGettingStarted
        '
        Me.PanelGettingStarted.AutoSize = True
        Me.PanelGettingStarted.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelGettingStarted.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelGettingStarted.BackColor2 = System.Drawing.Color.White
        Me.PanelGettingStarted.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.PanelGettingStarted.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelGettingStarted.BorderWidth = 2
        Me.PanelGettingStarted.Controls.Add(Me.FlowLayoutPanel7)
        Me.PanelGettingStarted.Controls.Add(Me.CustomPanel9)
        Me.PanelGettingStarted.Curvature = 20
        Me.PanelGettingStarted.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.PanelGettingStarted.Location = New System.Drawing.Point(3, 206)
        Me.PanelGettingStarted.MaximumSize = New System.Drawing.Size(186, 0)
        Me.PanelGettingStarted.MinimumSize = New System.Drawing.Size(186, 0)
        Me.PanelGettingStarted.Name = "PanelGettingStarted"
        Me.PanelGettingStarted.Size = New System.Drawing.Size(186, 259)
        Me.PanelGettingStarted.TabIndex = 788
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.AutoSize = True
        Me.FlowLayoutPanel7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel7.Controls.Add(Me.lbAboutText)
        Me.FlowLayoutPanel7.Controls.Add(Me.lbIntegrationPurpose)
        Me.FlowLayoutPanel7.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(4, 36)
        Me.FlowLayoutPanel7.Margin = New System.Windows.Forms.Padding(3, 3, 3, 15)
        Me.FlowLayoutPanel7.MaximumSize = New System.Drawing.Size(179, 0)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(174, 208)
        Me.FlowLayoutPanel7.TabIndex = 808
        '
        'lbAboutText
        '
        Me.lbAboutText.AutoSize = True
        Me.lbAboutText.ForeColor = System.Drawing.Color.Black
        Me.lbAboutText.Location = New System.Drawing.Point(3, 0)
        Me.lbAboutText.Margin = New System.Windows.Forms.Padding(3, 0, 3, 13)
        Me.lbAboutText.Name = "lbAboutText"
        Me.lbAboutText.Size = New System.Drawing.Size(158, 91)
        Me.lbAboutText.TabIndex = 806
        Me.lbAboutText.Text = resources.GetString("lbAboutText.Text")
        '
        'lbIntegrationPurpose
        '
        Me.lbIntegrationPurpose.AutoSize = True
        Me.lbIntegrationPurpose.Location = New System.Drawing.Point(3, 104)
        Me.lbIntegrationPurpose.Name = "lbIntegrationPurpose"
        Me.lbIntegrationPurpose.Size = New System.Drawing.Size(168, 104)
        Me.lbIntegrationPurpose.TabIndex = 807
        Me.lbIntegrationPurpose.Text = resources.GetString("lbIntegrationPurpose.Text")
        '
        'CustomPanel9
        '
        Me.CustomPanel9.BackColor = System.Drawing.Color.SlateGray
        Me.CustomPanel9.BackColor2 = System.Drawing.Color.Gainsboro
        Me.CustomPanel9.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel9.BorderWidth = 2
        Me.CustomPanel9.Controls.Add(Me.lbAbout)
        Me.CustomPanel9.Curvature = 20
        Me.CustomPanel9.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.CustomPanel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomPanel9.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel9.Location = New System.Drawing.Point(0, 0)
        Me.CustomPanel9.Name = "CustomPanel9"
        Me.CustomPanel9.Size = New System.Drawing.Size(186, 34)
        Me.CustomPanel9.TabIndex = 786
        '
        'lbAbout
        '
        Me.lbAbout.BackColor = System.Drawing.Color.Transparent
        Me.lbAbout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAbout.ForeColor = System.Drawing.Color.Navy
        Me.lbAbout.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbAbout.Location = New System.Drawing.Point(0, 0)
        Me.lbAbout.Name = "lbAbout"
        Me.lbAbout.Size = New System.Drawing.Size(186, 34)
        Me.lbAbout.TabIndex = 0
        Me.lbAbout.Text = "À propos"
        Me.lbAbout.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CustomPanel10
        '
        Me.CustomPanel10.AutoSize = True
        Me.CustomPanel10.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CustomPanel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel10.BackColor2 = System.Drawing.Color.White
        Me.CustomPanel10.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel10.BorderWidth = 2
        Me.CustomPanel10.Controls.Add(Me.CustomPanel11)
        Me.CustomPanel10.Controls.Add(Me.FlowLayoutPanel5)
        Me.CustomPanel10.Curvature = 20
        Me.CustomPanel10.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel10.Location = New System.Drawing.Point(3, 3)
        Me.CustomPanel10.Name = "CustomPanel10"
        Me.CustomPanel10.Size = New System.Drawing.Size(185, 197)
        Me.CustomPanel10.TabIndex = 789
        '
        'CustomPanel11
        '
        Me.CustomPanel11.BackColor = System.Drawing.Color.SlateGray
        Me.CustomPanel11.BackColor2 = System.Drawing.Color.Gainsboro
        Me.CustomPanel11.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel11.BorderWidth = 2
        Me.CustomPanel11.Controls.Add(Me.lbRecentProjects)
        Me.CustomPanel11.Curvature = 20
        Me.CustomPanel11.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.CustomPanel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomPanel11.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel11.Location = New System.Drawing.Point(0, 0)
        Me.CustomPanel11.Name = "CustomPanel11"
        Me.CustomPanel11.Size = New System.Drawing.Size(185, 34)
        Me.CustomPanel11.TabIndex = 786
        '
        'lbRecentProjects
        '
        Me.lbRecentProjects.BackColor = System.Drawing.Color.Transparent
        Me.lbRecentProjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbRecentProjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRecentProjects.ForeColor = System.Drawing.Color.Navy
        Me.lbRecentProjects.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbRecentProjects.Location = New System.Drawing.Point(0, 0)
        Me.lbRecentProjects.Name = "lbRecentProjects"
        Me.lbRecentProjects.Size = New System.Drawing.Size(185, 34)
        Me.lbRecentProjects.TabIndex = 0
        Me.lbRecentProjects.Text = "Projets récents"
        Me.lbRecentProjects.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.AutoSize = True
        Me.FlowLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel5.Controls.Add(Me.cmdNewProject)
        Me.FlowLayoutPanel5.Controls.Add(Me.cmdOpenProject)
        Me.FlowLayoutPanel5.Controls.Add(Me.PanelRecentProjects)
        Me.FlowLayoutPanel5.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(4, 32)
        Me.FlowLayoutPanel5.MaximumSize = New System.Drawing.Size(178, 0)
        Me.FlowLayoutPanel5.MinimumSize = New System.Drawing.Size(178, 0)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(178, 162)
        Me.FlowLayoutPanel5.TabIndex = 806
        '
        'PanelRecentProjects
        '
        Me.PanelRecentProjects.AutoSize = True
        Me.PanelRecentProjects.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelRecentProjects.Controls.Add(Me.IconLabel2)
        Me.PanelRecentProjects.Controls.Add(Me.IconLabel3)
        Me.PanelRecentProjects.Controls.Add(Me.IconLabel4)
        Me.PanelRecentProjects.Controls.Add(Me.IconLabel5)
        Me.PanelRecentProjects.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.PanelRecentProjects.Location = New System.Drawing.Point(0, 64)
        Me.PanelRecentProjects.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelRecentProjects.MinimumSize = New System.Drawing.Size(178, 0)
        Me.PanelRecentProjects.Name = "PanelRecentProjects"
        Me.PanelRecentProjects.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.PanelRecentProjects.Size = New System.Drawing.Size(178, 98)
        Me.PanelRecentProjects.TabIndex = 791
        '
        'IconLabel2
        '
        Me.IconLabel2.AutoSize = True
        Me.IconLabel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.IconLabel2.BackColor = System.Drawing.Color.Transparent
        Me.IconLabel2.Caption = "Fichier 1"
        Me.IconLabel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IconLabel2.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.Application_16x16px
        Me.IconLabel2.Location = New System.Drawing.Point(3, 13)
        Me.IconLabel2.Name = "IconLabel2"
        Me.IconLabel2.Size = New System.Drawing.Size(66, 16)
        Me.IconLabel2.TabIndex = 798
        Me.IconLabel2.Tag = ""
        Me.IconLabel2.ToolTip = ""
        '
        'IconLabel3
        '
        Me.IconLabel3.AutoSize = True
        Me.IconLabel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.IconLabel3.BackColor = System.Drawing.Color.Transparent
        Me.IconLabel3.Caption = "Chaudière à vapeur"
        Me.IconLabel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IconLabel3.Image = CType(resources.GetObject("IconLabel3.Image"), System.Drawing.Image)
        Me.IconLabel3.Location = New System.Drawing.Point(3, 35)
        Me.IconLabel3.Name = "IconLabel3"
        Me.IconLabel3.Size = New System.Drawing.Size(119, 16)
        Me.IconLabel3.TabIndex = 799
        Me.IconLabel3.Tag = ""
        Me.IconLabel3.ToolTip = ""
        '
        'IconLabel4
        '
        Me.IconLabel4.AutoSize = True
        Me.IconLabel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.IconLabel4.BackColor = System.Drawing.Color.Transparent
        Me.IconLabel4.Caption = "Chaudière à vapeur"
        Me.IconLabel4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IconLabel4.Image = CType(resources.GetObject("IconLabel4.Image"), System.Drawing.Image)
        Me.IconLabel4.Location = New System.Drawing.Point(3, 57)
        Me.IconLabel4.Name = "IconLabel4"
        Me.IconLabel4.Size = New System.Drawing.Size(119, 16)
        Me.IconLabel4.TabIndex = 800
        Me.IconLabel4.Tag = ""
        Me.IconLabel4.ToolTip = ""
        '
        'IconLabel5
        '
        Me.IconLabel5.AutoSize = True
        Me.IconLabel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.IconLabel5.BackColor = System.Drawing.Color.Transparent
        Me.IconLabel5.Caption = "Chaudière à vapeur"
        Me.IconLabel5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IconLabel5.Image = CType(resources.GetObject("IconLabel5.Image"), System.Drawing.Image)
        Me.IconLabel5.Location = New System.Drawing.Point(3, 79)
        Me.IconLabel5.Name = "IconLabel5"
        Me.IconLabel5.Size = New System.Drawing.Size(119, 16)
        Me.IconLabel5.TabIndex = 801
        Me.IconLabel5.Tag = ""
        Me.IconLabel5.ToolTip = ""
        '
        'cmdNewProject
        '
        Me.cmdNewProject.AutoSize = True
        Me.cmdNewProject.Location = New System.Drawing.Point(3, 10)
        Me.cmdNewProject.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.cmdNewProject.MinimumSize = New System.Drawing.Size(0, 22)
        Me.cmdNewProject.Name = "cmdNewProject"
        Me.cmdNewProject.Size = New System.Drawing.Size(89, 22)
        Me.cmdNewProject.TabIndex = 791
        Me.cmdNewProject.TabStop = True
        Me.cmdNewProject.Text = "Nouveau projet..."
        Me.cmdNewProject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdOpenProject
        '
        Me.cmdOpenProject.AutoSize = True
        Me.cmdOpenProject.Location = New System.Drawing.Point(3, 32)
        Me.cmdOpenProject.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.cmdOpenProject.MinimumSize = New System.Drawing.Size(0, 22)
        Me.cmdOpenProject.Name = "cmdOpenProject"
        Me.cmdOpenProject.Size = New System.Drawing.Size(44, 22)
        Me.cmdOpenProject.TabIndex = 792
        Me.cmdOpenProject.TabStop = True
        Me.cmdOpenProject.Text = "Ouvrir..."
        Me.cmdOpenProject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(123, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.Panel1.Controls.Add(Me.pbBanner)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(836, 75)
        Me.Panel1.TabIndex = 790
        '
        'pbBanner
        '
        Me.pbBanner.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbBanner.Image = CType(resources.GetObject("pbBanner.Image"), System.Drawing.Image)
        Me.pbBanner.Location = New System.Drawing.Point(0, 0)
        Me.pbBanner.Name = "pbBanner"
        Me.pbBanner.Size = New System.Drawing.Size(500, 75)
        Me.pbBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbBanner.TabIndex = 0
        Me.pbBanner.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.Panel2.Controls.Add(Me.lbHeatRecovery)
        Me.Panel2.Location = New System.Drawing.Point(495, 89)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(40, 545)
        Me.Panel2.TabIndex = 791
        '
        'lbHeatRecovery
        '
        Me.lbHeatRecovery.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHeatRecovery.ForeColor = System.Drawing.Color.White
        Me.lbHeatRecovery.Location = New System.Drawing.Point(6, 66)
        Me.lbHeatRecovery.Name = "lbHeatRecovery"
        Me.lbHeatRecovery.Size = New System.Drawing.Size(28, 305)
        Me.lbHeatRecovery.TabIndex = 803
        Me.lbHeatRecovery.Text = "Heat Recovery"
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(3, 331)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(480, 265)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 804
        Me.PictureBox5.TabStop = False
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.AutoSize = True
        Me.FlowLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel6.Controls.Add(Me.CustomPanel10)
        Me.FlowLayoutPanel6.Controls.Add(Me.PanelGettingStarted)
        Me.FlowLayoutPanel6.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(10, 84)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(192, 468)
        Me.FlowLayoutPanel6.TabIndex = 806
        '
        'Arrow3
        '
        Me.Arrow3.BackColor = System.Drawing.Color.Transparent
        Me.Arrow3.BorderColor = System.Drawing.Color.Transparent
        Me.Arrow3.BorderWidth = 0
        Me.Arrow3.Color1 = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.Arrow3.Color2 = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.Arrow3.Direction = GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow.enumDirection.Left
        Me.Arrow3.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.Arrow3.HeadLenght = 15
        Me.Arrow3.Location = New System.Drawing.Point(536, 109)
        Me.Arrow3.Name = "Arrow3"
        Me.Arrow3.Size = New System.Drawing.Size(35, 47)
        Me.Arrow3.TabIndex = 805
        Me.Arrow3.Thickness = 27
        '
        'Arrow5
        '
        Me.Arrow5.BackColor = System.Drawing.Color.Transparent
        Me.Arrow5.BorderColor = System.Drawing.Color.Transparent
        Me.Arrow5.BorderWidth = 0
        Me.Arrow5.Color1 = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.Arrow5.Color2 = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.Arrow5.Direction = GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow.enumDirection.Right
        Me.Arrow5.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.Arrow5.HeadLenght = 15
        Me.Arrow5.Location = New System.Drawing.Point(459, 394)
        Me.Arrow5.Name = "Arrow5"
        Me.Arrow5.Size = New System.Drawing.Size(35, 47)
        Me.Arrow5.TabIndex = 801
        Me.Arrow5.Thickness = 27
        '
        'Arrow2
        '
        Me.Arrow2.BackColor = System.Drawing.Color.Transparent
        Me.Arrow2.BorderColor = System.Drawing.Color.Transparent
        Me.Arrow2.BorderWidth = 0
        Me.Arrow2.Color1 = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.Arrow2.Color2 = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.Arrow2.Direction = GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow.enumDirection.Right
        Me.Arrow2.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.Arrow2.HeadLenght = 15
        Me.Arrow2.Location = New System.Drawing.Point(459, 109)
        Me.Arrow2.Name = "Arrow2"
        Me.Arrow2.Size = New System.Drawing.Size(35, 47)
        Me.Arrow2.TabIndex = 798
        Me.Arrow2.Thickness = 27
        '
        'Arrow1
        '
        Me.Arrow1.BackColor = System.Drawing.Color.Transparent
        Me.Arrow1.BorderColor = System.Drawing.Color.Transparent
        Me.Arrow1.BorderWidth = 0
        Me.Arrow1.Color1 = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.Arrow1.Color2 = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.Arrow1.Direction = GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow.enumDirection.Right
        Me.Arrow1.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.Arrow1.HeadLenght = 15
        Me.Arrow1.Location = New System.Drawing.Point(535, 413)
        Me.Arrow1.Name = "Arrow1"
        Me.Arrow1.Size = New System.Drawing.Size(35, 47)
        Me.Arrow1.TabIndex = 807
        Me.Arrow1.Thickness = 27
        '
        'CustomPanel8
        '
        Me.CustomPanel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel8.BackColor2 = System.Drawing.Color.White
        Me.CustomPanel8.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel8.BorderWidth = 2
        Me.CustomPanel8.Controls.Add(Me.FlowLayoutPanel8)
        Me.CustomPanel8.Controls.Add(Me.CustomPanel12)
        Me.CustomPanel8.Curvature = 20
        Me.CustomPanel8.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel8.Location = New System.Drawing.Point(568, 247)
        Me.CustomPanel8.Name = "CustomPanel8"
        Me.CustomPanel8.Size = New System.Drawing.Size(251, 153)
        Me.CustomPanel8.TabIndex = 808
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.Controls.Add(Me.cmdFurnace)
        Me.FlowLayoutPanel8.Controls.Add(Me.cmdFurnaceEconomizer)
        Me.FlowLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel8.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(0, 79)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Padding = New System.Windows.Forms.Padding(25, 15, 0, 0)
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(251, 74)
        Me.FlowLayoutPanel8.TabIndex = 786
        '
        'cmdFurnace
        '
        Me.cmdFurnace.AutoSize = True
        Me.cmdFurnace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdFurnace.BackColor = System.Drawing.Color.Transparent
        Me.cmdFurnace.Caption = "Four"
        Me.cmdFurnace.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFurnace.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.Four_16x16
        Me.cmdFurnace.Location = New System.Drawing.Point(28, 18)
        Me.cmdFurnace.Name = "cmdFurnace"
        Me.cmdFurnace.Size = New System.Drawing.Size(47, 16)
        Me.cmdFurnace.TabIndex = 796
        Me.cmdFurnace.Tag = ""
        Me.cmdFurnace.ToolTip = "Four"
        '
        'cmdFurnaceEconomizer
        '
        Me.cmdFurnaceEconomizer.AutoSize = True
        Me.cmdFurnaceEconomizer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdFurnaceEconomizer.BackColor = System.Drawing.Color.Transparent
        Me.cmdFurnaceEconomizer.Caption = "Économiseur à condensation"
        Me.cmdFurnaceEconomizer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFurnaceEconomizer.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.economizer_16x16px
        Me.cmdFurnaceEconomizer.Location = New System.Drawing.Point(28, 40)
        Me.cmdFurnaceEconomizer.Name = "cmdFurnaceEconomizer"
        Me.cmdFurnaceEconomizer.Size = New System.Drawing.Size(163, 16)
        Me.cmdFurnaceEconomizer.TabIndex = 797
        Me.cmdFurnaceEconomizer.Tag = ""
        Me.cmdFurnaceEconomizer.ToolTip = "Système de refroidissement"
        '
        'CustomPanel12
        '
        Me.CustomPanel12.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CustomPanel12.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.CustomPanel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomPanel12.BorderWidth = 2
        Me.CustomPanel12.Controls.Add(Me.PictureBox6)
        Me.CustomPanel12.Controls.Add(Me.lblFurnace)
        Me.CustomPanel12.Curvature = 20
        Me.CustomPanel12.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.CustomPanel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomPanel12.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.CustomPanel12.Location = New System.Drawing.Point(0, 0)
        Me.CustomPanel12.Name = "CustomPanel12"
        Me.CustomPanel12.Size = New System.Drawing.Size(251, 79)
        Me.CustomPanel12.TabIndex = 786
        '
        'PictureBox6
        '
        Me.PictureBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox6.Image = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.Four_32x32
        Me.PictureBox6.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(251, 43)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox6.TabIndex = 785
        Me.PictureBox6.TabStop = False
        '
        'lblFurnace
        '
        Me.lblFurnace.BackColor = System.Drawing.Color.Transparent
        Me.lblFurnace.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFurnace.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFurnace.ForeColor = System.Drawing.Color.Navy
        Me.lblFurnace.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblFurnace.Location = New System.Drawing.Point(0, 28)
        Me.lblFurnace.Name = "lblFurnace"
        Me.lblFurnace.Size = New System.Drawing.Size(251, 51)
        Me.lblFurnace.TabIndex = 0
        Me.lblFurnace.Text = "Four"
        Me.lblFurnace.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Arrow4
        '
        Me.Arrow4.BackColor = System.Drawing.Color.Transparent
        Me.Arrow4.BorderColor = System.Drawing.Color.Transparent
        Me.Arrow4.BorderWidth = 0
        Me.Arrow4.Color1 = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.Arrow4.Color2 = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.Arrow4.Direction = GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow.enumDirection.Left
        Me.Arrow4.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.Arrow4.HeadLenght = 15
        Me.Arrow4.Location = New System.Drawing.Point(535, 252)
        Me.Arrow4.Name = "Arrow4"
        Me.Arrow4.Size = New System.Drawing.Size(35, 47)
        Me.Arrow4.TabIndex = 809
        Me.Arrow4.Thickness = 27
        '
        'StartPageAvecFour
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.CustomPanel8)
        Me.Controls.Add(Me.CustomPanel4)
        Me.Controls.Add(Me.FlowLayoutPanel6)
        Me.Controls.Add(Me.Arrow3)
        Me.Controls.Add(Me.Arrow5)
        Me.Controls.Add(Me.Arrow2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelHeader)
        Me.Controls.Add(Me.CustomPanel2)
        Me.Controls.Add(Me.CustomPanel6)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.Arrow4)
        Me.Controls.Add(Me.Arrow1)
        Me.Name = "StartPageAvecFour"
        Me.Size = New System.Drawing.Size(836, 642)
        Me.PanelHeader.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.CustomPanel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.CustomPanel3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.CustomPanel5.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.CustomPanel7.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGettingStarted.ResumeLayout(False)
        Me.PanelGettingStarted.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.CustomPanel9.ResumeLayout(False)
        Me.CustomPanel10.ResumeLayout(False)
        Me.CustomPanel10.PerformLayout()
        Me.CustomPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.PanelRecentProjects.ResumeLayout(False)
        Me.PanelRecentProjects.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.CustomPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.CustomPanel12.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelHeader As CustomPanelControl.CustomPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lbBoiler As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CustomPanel1 As CustomPanelControl.CustomPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CustomPanel2 As CustomPanelControl.CustomPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CustomPanel3 As CustomPanelControl.CustomPanel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lbRefrigeration As System.Windows.Forms.Label
    Friend WithEvents CustomPanel4 As CustomPanelControl.CustomPanel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CustomPanel5 As CustomPanelControl.CustomPanel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lbCompression As System.Windows.Forms.Label
    Friend WithEvents CustomPanel6 As CustomPanelControl.CustomPanel
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CustomPanel7 As CustomPanelControl.CustomPanel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelGettingStarted As CustomPanelControl.CustomPanel
    Friend WithEvents CustomPanel9 As CustomPanelControl.CustomPanel
    Friend WithEvents lbAbout As System.Windows.Forms.Label
    Friend WithEvents CustomPanel10 As CustomPanelControl.CustomPanel
    Friend WithEvents CustomPanel11 As CustomPanelControl.CustomPanel
    Friend WithEvents lbRecentProjects As System.Windows.Forms.Label
    Friend WithEvents cmdOpenProject As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdNewProject As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdImportFromExcel As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdImportFromUtility As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pbBanner As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCompressorCompression As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdCoolingSystem As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdBoiler As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdBlowdown As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdEconomizer As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdFlashRecovery As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdCompressorRefri As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdDesuperheater As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdOilcooler As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdSubcooler As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdSupercharger As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdExchangerData As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents lbPinchAnalysis As System.Windows.Forms.Label
    Friend WithEvents PanelRecentProjects As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Arrow2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow
    Friend WithEvents Arrow5 As GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow
    Friend WithEvents IconLabel2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents IconLabel3 As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents IconLabel4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents IconLabel5 As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents lbHeatRecovery As GalviNor.Integration.Framework.BaseFramework.CustomControl.VerticalLabel
    Friend WithEvents cmdStreamData As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Arrow3 As GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lbAboutText As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lbIntegrationPurpose As System.Windows.Forms.Label
    Friend WithEvents Arrow1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow
    Friend WithEvents CustomPanel8 As CustomPanelControl.CustomPanel
    Friend WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdFurnace As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents cmdFurnaceEconomizer As GalviNor.Integration.Framework.BaseFramework.CustomControl.IconLabel
    Friend WithEvents CustomPanel12 As CustomPanelControl.CustomPanel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents lblFurnace As System.Windows.Forms.Label
    Friend WithEvents Arrow4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.Arrow

End Class
End Namespace
