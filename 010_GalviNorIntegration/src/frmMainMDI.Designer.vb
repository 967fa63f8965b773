<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMDI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                Me.RemoveEventHandlers()

                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainMDI))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.panelTop = New System.Windows.Forms.Panel
        Me.panelBottom = New System.Windows.Forms.Panel
        Me.CNetHelpProvider = New System.Windows.Forms.HelpProvider
        Me.SandDockManager1 = New TD.SandDock.SandDockManager
        Me.DockableWindowCase = New TD.SandDock.DockableWindow
        Me.NaviBar1 = New Guifreaks.NavigationBar.NaviBar(Me.components)
        Me.DockableWindowErrorList = New TD.SandDock.DockableWindow
        Me.SandBarManager1 = New TD.SandBar.SandBarManager(Me.components)
        Me.leftSandBarDock = New TD.SandBar.ToolBarContainer
        Me.rightSandBarDock = New TD.SandBar.ToolBarContainer
        Me.bottomSandBarDock = New TD.SandBar.ToolBarContainer
        Me.topSandBarDock = New TD.SandBar.ToolBarContainer
        Me.ToolBarStandard = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
        Me.cmdNew = New TD.SandBar.ButtonItem
        Me.cmdOpen = New TD.SandBar.ButtonItem
        Me.cmdSave = New TD.SandBar.ButtonItem
        Me.cmdPrint = New TD.SandBar.ButtonItem
        Me.ButtonItem5 = New TD.SandBar.ButtonItem
        Me.cmdHelp = New TD.SandBar.ButtonItem
        Me.cmdTheme1 = New TD.SandBar.ButtonItem
        Me.cmdTheme2 = New TD.SandBar.ButtonItem
        Me.cmdTheme3 = New TD.SandBar.ButtonItem
        Me.cmdTheme4 = New TD.SandBar.ButtonItem
        Me.cmdTheme5 = New TD.SandBar.ButtonItem
        Me.cmdTheme6 = New TD.SandBar.ButtonItem
        Me.ToolBarBoiler = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
        Me.ToolBarRefrigeration = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
        Me.ToolBarCompressedAir = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
        Me.ToolBarThermalEquipment = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
        Me.MenuBar2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.MenuBar
        Me.MenuBarItem11 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem12 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem13 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem14 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem15 = New TD.SandBar.MenuBarItem
        Me.ToolBarContainer1 = New TD.SandBar.ToolBarContainer
        Me.ctxWindow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuWindowClose = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuWindowNewHorizontalTabGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindowNewVerticalTabGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.ButtonItem3 = New TD.SandBar.ButtonItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.MenuBarItem6 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem7 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem8 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem9 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem10 = New TD.SandBar.MenuBarItem
        Me.DockContainer1 = New TD.SandDock.DockContainer
        Me.StatusBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.StatusBar
        Me.StatusBarItem1 = New TD.SandBar.StatusBarItem
        Me.DockContainer2 = New TD.SandDock.DockContainer
        Me.DockableWindowCase.SuspendLayout()
        CType(Me.NaviBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.topSandBarDock.SuspendLayout()
        Me.ctxWindow.SuspendLayout()
        Me.DockContainer1.SuspendLayout()
        Me.DockContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelTop
        '
        Me.panelTop.AutoSize = True
        Me.panelTop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.CNetHelpProvider.SetHelpKeyword(Me.panelTop, "ProcessStreams_Form_frmMainMDI.htm#frmMainMDI_panelTop")
        Me.CNetHelpProvider.SetHelpNavigator(Me.panelTop, System.Windows.Forms.HelpNavigator.Topic)
        Me.panelTop.Location = New System.Drawing.Point(0, 49)
        Me.panelTop.Name = "panelTop"
        Me.CNetHelpProvider.SetShowHelp(Me.panelTop, True)
        Me.panelTop.Size = New System.Drawing.Size(929, 0)
        Me.panelTop.TabIndex = 19
        '
        'panelBottom
        '
        Me.panelBottom.AutoSize = True
        Me.panelBottom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CNetHelpProvider.SetHelpKeyword(Me.panelBottom, "ProcessStreams_Form_frmMainMDI.htm#frmMainMDI_panelBottom")
        Me.CNetHelpProvider.SetHelpNavigator(Me.panelBottom, System.Windows.Forms.HelpNavigator.Topic)
        Me.panelBottom.Location = New System.Drawing.Point(0, 742)
        Me.panelBottom.Name = "panelBottom"
        Me.CNetHelpProvider.SetShowHelp(Me.panelBottom, True)
        Me.panelBottom.Size = New System.Drawing.Size(929, 0)
        Me.panelBottom.TabIndex = 20
        '
        'CNetHelpProvider
        '
        Me.CNetHelpProvider.HelpNamespace = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "IHRTool.chm")
        '
        'SandDockManager1
        '
        Me.SandDockManager1.DockSystemContainer = Me
        Me.SandDockManager1.IntegralClose = True
        Me.SandDockManager1.OwnerForm = Me
        '
        'DockableWindowCase
        '
        Me.DockableWindowCase.AllowClose = False
        Me.DockableWindowCase.Controls.Add(Me.NaviBar1)
        Me.DockableWindowCase.Guid = New System.Guid("66780bad-7c6f-462a-bca9-3fadb7801a9d")
        Me.DockableWindowCase.Location = New System.Drawing.Point(0, 18)
        Me.DockableWindowCase.Name = "DockableWindowCase"
        Me.DockableWindowCase.ShowOptions = False
        Me.DockableWindowCase.Size = New System.Drawing.Size(269, 632)
        Me.DockableWindowCase.TabIndex = 0
        Me.DockableWindowCase.Text = "Case"
        '
        'NaviBar1
        '
        Me.NaviBar1.ActiveBand = Nothing
        Me.NaviBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NaviBar1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.NavigationBarLayout
        Me.NaviBar1.Location = New System.Drawing.Point(0, 0)
        Me.NaviBar1.Name = "NaviBar1"
        Me.NaviBar1.ShowCollapseButton = False
        Me.NaviBar1.ShowMinimizeButton = False
        Me.NaviBar1.ShowMoreOptionsButton = False
        Me.NaviBar1.Size = New System.Drawing.Size(269, 632)
        Me.NaviBar1.TabIndex = 44
        Me.NaviBar1.Text = "NaviBar1"
        '
        'DockableWindowErrorList
        '
        Me.DockableWindowErrorList.Guid = New System.Guid("a9af3d06-01f0-4abb-bd43-fb5065ad9867")
        Me.DockableWindowErrorList.Location = New System.Drawing.Point(0, 22)
        Me.DockableWindowErrorList.Name = "DockableWindowErrorList"
        Me.DockableWindowErrorList.Size = New System.Drawing.Size(656, 78)
        Me.DockableWindowErrorList.TabIndex = 1
        Me.DockableWindowErrorList.Text = "Error List"
        '
        'SandBarManager1
        '
        Me.SandBarManager1.EnableContextMenu = False
        Me.SandBarManager1.OwnerForm = Me
        Me.SandBarManager1.Renderer = New TD.SandBar.WhidbeyRenderer
        '
        'leftSandBarDock
        '
        Me.leftSandBarDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.leftSandBarDock.Guid = New System.Guid("22b15669-d914-4b93-be47-1cf0d47a6753")
        Me.leftSandBarDock.Location = New System.Drawing.Point(0, 49)
        Me.leftSandBarDock.Manager = Me.SandBarManager1
        Me.leftSandBarDock.Name = "leftSandBarDock"
        Me.leftSandBarDock.Size = New System.Drawing.Size(0, 693)
        Me.leftSandBarDock.TabIndex = 25
        '
        'rightSandBarDock
        '
        Me.rightSandBarDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.rightSandBarDock.Guid = New System.Guid("db81da0d-8d19-43b8-8708-7c397aa6e088")
        Me.rightSandBarDock.Location = New System.Drawing.Point(929, 49)
        Me.rightSandBarDock.Manager = Me.SandBarManager1
        Me.rightSandBarDock.Name = "rightSandBarDock"
        Me.rightSandBarDock.Size = New System.Drawing.Size(0, 693)
        Me.rightSandBarDock.TabIndex = 26
        '
        'bottomSandBarDock
        '
        Me.bottomSandBarDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bottomSandBarDock.Guid = New System.Guid("f5009d3b-2bc9-4132-adf9-e581caa5ae47")
        Me.bottomSandBarDock.Location = New System.Drawing.Point(0, 742)
        Me.bottomSandBarDock.Manager = Me.SandBarManager1
        Me.bottomSandBarDock.Name = "bottomSandBarDock"
        Me.bottomSandBarDock.Size = New System.Drawing.Size(929, 0)
        Me.bottomSandBarDock.TabIndex = 27
        '
        'topSandBarDock
        '
        Me.topSandBarDock.Controls.Add(Me.ToolBarStandard)
        Me.topSandBarDock.Controls.Add(Me.ToolBarBoiler)
        Me.topSandBarDock.Controls.Add(Me.ToolBarRefrigeration)
        Me.topSandBarDock.Controls.Add(Me.ToolBarCompressedAir)
        Me.topSandBarDock.Controls.Add(Me.ToolBarThermalEquipment)
        Me.topSandBarDock.Controls.Add(Me.MenuBar2)
        Me.topSandBarDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.topSandBarDock.Guid = New System.Guid("40388f5d-6a45-40b1-b7f6-4cca59edb9ee")
        Me.topSandBarDock.Location = New System.Drawing.Point(0, 0)
        Me.topSandBarDock.Manager = Me.SandBarManager1
        Me.topSandBarDock.Name = "topSandBarDock"
        Me.topSandBarDock.Size = New System.Drawing.Size(929, 49)
        Me.topSandBarDock.TabIndex = 28
        '
        'ToolBarStandard
        '
        Me.ToolBarStandard.ColorTheme = GalviNor.Util.Form.ColorThemeType.Default
        Me.ToolBarStandard.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBarStandard.DockLine = 1
        Me.ToolBarStandard.DrawActionsButton = False
        Me.ToolBarStandard.Guid = New System.Guid("5917beb8-b5b1-44ed-8974-0374c03fc21f")
        Me.ToolBarStandard.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.cmdNew, Me.cmdOpen, Me.cmdSave, Me.cmdPrint, Me.ButtonItem5, Me.cmdHelp, Me.cmdTheme1, Me.cmdTheme2, Me.cmdTheme3, Me.cmdTheme4, Me.cmdTheme5, Me.cmdTheme6})
        Me.ToolBarStandard.Location = New System.Drawing.Point(2, 23)
        Me.ToolBarStandard.Name = "ToolBarStandard"
        Me.ToolBarStandard.Size = New System.Drawing.Size(343, 26)
        Me.ToolBarStandard.TabIndex = 58
        Me.ToolBarStandard.Text = "ToolBar1"
        '
        'cmdNew
        '
        Me.cmdNew.BeginGroup = True
        Me.cmdNew.Image = Global.GalviNor.Integration.My.Resources.Resources.Document_16x16px
        '
        'cmdOpen
        '
        Me.cmdOpen.Image = Global.GalviNor.Integration.My.Resources.Resources.open_16x16px
        '
        'cmdSave
        '
        Me.cmdSave.Image = Global.GalviNor.Integration.My.Resources.Resources.save_16x16px
        '
        'cmdPrint
        '
        Me.cmdPrint.BeginGroup = True
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        '
        'ButtonItem5
        '
        Me.ButtonItem5.Image = Global.GalviNor.Integration.My.Resources.Resources.PrintPreview_16x16px
        '
        'cmdHelp
        '
        Me.cmdHelp.BeginGroup = True
        Me.cmdHelp.Image = Global.GalviNor.Integration.My.Resources.Resources.Help
        '
        'cmdTheme1
        '
        Me.cmdTheme1.BeginGroup = True
        Me.cmdTheme1.Text = "1"
        '
        'cmdTheme2
        '
        Me.cmdTheme2.BeginGroup = True
        Me.cmdTheme2.Text = "2"
        '
        'cmdTheme3
        '
        Me.cmdTheme3.BeginGroup = True
        Me.cmdTheme3.Text = "3"
        '
        'cmdTheme4
        '
        Me.cmdTheme4.BeginGroup = True
        Me.cmdTheme4.Text = "4"
        '
        'cmdTheme5
        '
        Me.cmdTheme5.BeginGroup = True
        Me.cmdTheme5.Text = "5"
        '
        'cmdTheme6
        '
        Me.cmdTheme6.BeginGroup = True
        Me.cmdTheme6.Text = "6"
        '
        'ToolBarBoiler
        '
        Me.ToolBarBoiler.AddRemoveButtonsVisible = False
        Me.ToolBarBoiler.ColorTheme = GalviNor.Util.Form.ColorThemeType.Default
        Me.ToolBarBoiler.DockLine = 1
        Me.ToolBarBoiler.DockOffset = 1
        Me.ToolBarBoiler.DrawActionsButton = False
        Me.ToolBarBoiler.Guid = New System.Guid("46ee1a24-44a9-476e-8eb4-b987fd97ba21")
        Me.ToolBarBoiler.Location = New System.Drawing.Point(347, 23)
        Me.ToolBarBoiler.Name = "ToolBarBoiler"
        Me.ToolBarBoiler.Size = New System.Drawing.Size(18, 26)
        Me.ToolBarBoiler.TabIndex = 60
        Me.ToolBarBoiler.Text = "ToolBar3"
        Me.ToolBarBoiler.Visible = False
        '
        'ToolBarRefrigeration
        '
        Me.ToolBarRefrigeration.AddRemoveButtonsVisible = False
        Me.ToolBarRefrigeration.ColorTheme = GalviNor.Util.Form.ColorThemeType.Default
        Me.ToolBarRefrigeration.DockLine = 1
        Me.ToolBarRefrigeration.DockOffset = 2
        Me.ToolBarRefrigeration.DrawActionsButton = False
        Me.ToolBarRefrigeration.Guid = New System.Guid("46ee1a24-44a9-476e-8eb4-b987fd97ba21")
        Me.ToolBarRefrigeration.Location = New System.Drawing.Point(367, 23)
        Me.ToolBarRefrigeration.Name = "ToolBarRefrigeration"
        Me.ToolBarRefrigeration.Size = New System.Drawing.Size(18, 26)
        Me.ToolBarRefrigeration.TabIndex = 59
        Me.ToolBarRefrigeration.Text = "ToolBar2"
        Me.ToolBarRefrigeration.Visible = False
        '
        'ToolBarCompressedAir
        '
        Me.ToolBarCompressedAir.AddRemoveButtonsVisible = False
        Me.ToolBarCompressedAir.ColorTheme = GalviNor.Util.Form.ColorThemeType.Default
        Me.ToolBarCompressedAir.DockLine = 1
        Me.ToolBarCompressedAir.DockOffset = 3
        Me.ToolBarCompressedAir.DrawActionsButton = False
        Me.ToolBarCompressedAir.Guid = New System.Guid("46ee1a24-44a9-476e-8eb4-b987fd97ba21")
        Me.ToolBarCompressedAir.Location = New System.Drawing.Point(407, 23)
        Me.ToolBarCompressedAir.Name = "ToolBarCompressedAir"
        Me.ToolBarCompressedAir.Size = New System.Drawing.Size(18, 26)
        Me.ToolBarCompressedAir.TabIndex = 58
        Me.ToolBarCompressedAir.Text = "ToolBar1"
        Me.ToolBarCompressedAir.Visible = False
        '
        'ToolBarThermalEquipment
        '
        Me.ToolBarThermalEquipment.AddRemoveButtonsVisible = False
        Me.ToolBarThermalEquipment.ColorTheme = GalviNor.Util.Form.ColorThemeType.Default
        Me.ToolBarThermalEquipment.DockLine = 1
        Me.ToolBarThermalEquipment.DockOffset = 3
        Me.ToolBarThermalEquipment.DrawActionsButton = False
        Me.ToolBarThermalEquipment.Guid = New System.Guid("46ee1a24-44a9-476e-8eb4-b987fd97ba21")
        Me.ToolBarThermalEquipment.Location = New System.Drawing.Point(387, 23)
        Me.ToolBarThermalEquipment.Name = "ToolBarThermalEquipment"
        Me.ToolBarThermalEquipment.Size = New System.Drawing.Size(18, 26)
        Me.ToolBarThermalEquipment.TabIndex = 61
        Me.ToolBarThermalEquipment.Text = "ToolBar1"
        Me.ToolBarThermalEquipment.Visible = False
        '
        'MenuBar2
        '
        Me.MenuBar2.AllowRightToLeft = False
        Me.MenuBar2.ColorTheme = GalviNor.Util.Form.ColorThemeType.Default
        Me.MenuBar2.Guid = New System.Guid("508e017a-20ea-4a89-9c81-4e3d8ccd0bd8")
        Me.MenuBar2.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuBarItem11, Me.MenuBarItem12, Me.MenuBarItem13, Me.MenuBarItem14, Me.MenuBarItem15})
        Me.MenuBar2.Location = New System.Drawing.Point(2, 0)
        Me.MenuBar2.Movable = False
        Me.MenuBar2.Name = "MenuBar2"
        Me.MenuBar2.Overflow = TD.SandBar.ToolBarOverflow.CanCustomize
        Me.MenuBar2.OwnerForm = Me
        Me.MenuBar2.Size = New System.Drawing.Size(927, 23)
        Me.MenuBar2.TabIndex = 57
        Me.MenuBar2.Text = "MenuBar2"
        '
        'MenuBarItem11
        '
        Me.MenuBarItem11.Text = "&File"
        '
        'MenuBarItem12
        '
        Me.MenuBarItem12.Text = "&Edit"
        '
        'MenuBarItem13
        '
        Me.MenuBarItem13.Text = "&View"
        '
        'MenuBarItem14
        '
        Me.MenuBarItem14.MdiWindowList = True
        Me.MenuBarItem14.Text = "&Window"
        '
        'MenuBarItem15
        '
        Me.MenuBarItem15.Text = "&Help"
        '
        'ToolBarContainer1
        '
        Me.ToolBarContainer1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolBarContainer1.Guid = New System.Guid("6debb93d-4ca5-4b9b-9cd2-28877f696fc7")
        Me.ToolBarContainer1.Location = New System.Drawing.Point(0, 49)
        Me.ToolBarContainer1.Manager = Me.SandBarManager1
        Me.ToolBarContainer1.Name = "ToolBarContainer1"
        Me.ToolBarContainer1.Size = New System.Drawing.Size(0, 693)
        Me.ToolBarContainer1.TabIndex = 38
        '
        'ctxWindow
        '
        Me.ctxWindow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowClose, Me.toolStripMenuItem1, Me.mnuWindowNewHorizontalTabGroup, Me.mnuWindowNewVerticalTabGroup})
        Me.ctxWindow.Name = "ctxWindow"
        Me.ctxWindow.Size = New System.Drawing.Size(211, 76)
        '
        'mnuWindowClose
        '
        Me.mnuWindowClose.Name = "mnuWindowClose"
        Me.mnuWindowClose.Size = New System.Drawing.Size(210, 22)
        Me.mnuWindowClose.Text = "&Close"
        '
        'toolStripMenuItem1
        '
        Me.toolStripMenuItem1.Name = "toolStripMenuItem1"
        Me.toolStripMenuItem1.Size = New System.Drawing.Size(207, 6)
        '
        'mnuWindowNewHorizontalTabGroup
        '
        Me.mnuWindowNewHorizontalTabGroup.Image = CType(resources.GetObject("mnuWindowNewHorizontalTabGroup.Image"), System.Drawing.Image)
        Me.mnuWindowNewHorizontalTabGroup.Name = "mnuWindowNewHorizontalTabGroup"
        Me.mnuWindowNewHorizontalTabGroup.Size = New System.Drawing.Size(210, 22)
        Me.mnuWindowNewHorizontalTabGroup.Text = "New Hori&zontal Tab Group"
        '
        'mnuWindowNewVerticalTabGroup
        '
        Me.mnuWindowNewVerticalTabGroup.Image = CType(resources.GetObject("mnuWindowNewVerticalTabGroup.Image"), System.Drawing.Image)
        Me.mnuWindowNewVerticalTabGroup.Name = "mnuWindowNewVerticalTabGroup"
        Me.mnuWindowNewVerticalTabGroup.Size = New System.Drawing.Size(210, 22)
        Me.mnuWindowNewVerticalTabGroup.Text = "New &Vertical Tab Group"
        '
        'ButtonItem3
        '
        Me.ButtonItem3.Image = CType(resources.GetObject("ButtonItem3.Image"), System.Drawing.Image)
        Me.ButtonItem3.Text = "Boiler"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MenuBarItem6
        '
        Me.MenuBarItem6.Text = "&File"
        '
        'MenuBarItem7
        '
        Me.MenuBarItem7.Text = "&Edit"
        '
        'MenuBarItem8
        '
        Me.MenuBarItem8.Text = "&View"
        '
        'MenuBarItem9
        '
        Me.MenuBarItem9.MdiWindowList = True
        Me.MenuBarItem9.Text = "&Window"
        '
        'MenuBarItem10
        '
        Me.MenuBarItem10.Text = "&Help"
        '
        'DockContainer1
        '
        Me.DockContainer1.ContentSize = 269
        Me.DockContainer1.Controls.Add(Me.DockableWindowCase)
        Me.DockContainer1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockContainer1.LayoutSystem = New TD.SandDock.SplitLayoutSystem(New System.Drawing.SizeF(250.0!, 400.0!), System.Windows.Forms.Orientation.Horizontal, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.ControlLayoutSystem(New System.Drawing.SizeF(250.0!, 400.0!), New TD.SandDock.DockControl() {Me.DockableWindowCase}, Me.DockableWindowCase)})
        Me.DockContainer1.Location = New System.Drawing.Point(0, 49)
        Me.DockContainer1.Manager = Me.SandDockManager1
        Me.DockContainer1.Name = "DockContainer1"
        Me.DockContainer1.Size = New System.Drawing.Size(273, 674)
        Me.DockContainer1.TabIndex = 53
        '
        'StatusBar1
        '
        Me.StatusBar1.ColorTheme = GalviNor.Util.Form.ColorThemeType.Default
        Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar1.Guid = New System.Guid("b0209ce4-9dde-4c13-92a2-28f2f1fd907b")
        Me.StatusBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.StatusBarItem1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 723)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.OwnerForm = Me
        Me.StatusBar1.Size = New System.Drawing.Size(929, 19)
        Me.StatusBar1.TabIndex = 51
        Me.StatusBar1.Text = "StatusBar2"
        '
        'StatusBarItem1
        '
        Me.StatusBarItem1.Stretch = True
        Me.StatusBarItem1.Text = "Status"
        '
        'DockContainer2
        '
        Me.DockContainer2.ContentSize = 120
        Me.DockContainer2.Controls.Add(Me.DockableWindowErrorList)
        Me.DockContainer2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockContainer2.LayoutSystem = New TD.SandDock.SplitLayoutSystem(New System.Drawing.SizeF(250.0!, 400.0!), System.Windows.Forms.Orientation.Vertical, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.ControlLayoutSystem(New System.Drawing.SizeF(250.0!, 400.0!), New TD.SandDock.DockControl() {Me.DockableWindowErrorList}, Me.DockableWindowErrorList)})
        Me.DockContainer2.Location = New System.Drawing.Point(273, 599)
        Me.DockContainer2.Manager = Me.SandDockManager1
        Me.DockContainer2.Name = "DockContainer2"
        Me.DockContainer2.Size = New System.Drawing.Size(656, 124)
        Me.DockContainer2.TabIndex = 59
        '
        'frmMainMDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(929, 742)
        Me.Controls.Add(Me.DockContainer2)
        Me.Controls.Add(Me.DockContainer1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBarContainer1)
        Me.Controls.Add(Me.panelBottom)
        Me.Controls.Add(Me.panelTop)
        Me.Controls.Add(Me.leftSandBarDock)
        Me.Controls.Add(Me.rightSandBarDock)
        Me.Controls.Add(Me.bottomSandBarDock)
        Me.Controls.Add(Me.topSandBarDock)
        Me.HelpButton = True
        Me.CNetHelpProvider.SetHelpKeyword(Me, "IHRTool.chm")
        Me.CNetHelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.CNetHelpProvider.SetHelpString(Me, "Welcome")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmMainMDI"
        Me.CNetHelpProvider.SetShowHelp(Me, True)
        Me.Text = "IHRTool Version  - Example Agency GalviNor"
        Me.TransparencyKey = System.Drawing.Color.Transparent
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.DockableWindowCase.ResumeLayout(False)
        CType(Me.NaviBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.topSandBarDock.ResumeLayout(False)
        Me.ctxWindow.ResumeLayout(False)
        Me.DockContainer1.ResumeLayout(False)
        Me.DockContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents panelBottom As System.Windows.Forms.Panel
    Friend WithEvents CNetHelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SandDockManager1 As TD.SandDock.SandDockManager
    Friend WithEvents DockableWindowCase As TD.SandDock.DockableWindow
    Friend WithEvents DockableWindowErrorList As TD.SandDock.DockableWindow
    Friend WithEvents leftSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents SandBarManager1 As TD.SandBar.SandBarManager
    Friend WithEvents rightSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents bottomSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents topSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents cmdNew As TD.SandBar.ButtonItem
    Friend WithEvents cmdOpen As TD.SandBar.ButtonItem
    Friend WithEvents cmdSave As TD.SandBar.ButtonItem
    Friend WithEvents cmdPrint As TD.SandBar.ButtonItem
    Friend WithEvents ButtonItem5 As TD.SandBar.ButtonItem
    Friend WithEvents cmdHelp As TD.SandBar.ButtonItem
    Friend WithEvents ToolBarContainer1 As TD.SandBar.ToolBarContainer
    Private WithEvents ctxWindow As System.Windows.Forms.ContextMenuStrip
    Private WithEvents mnuWindowNewHorizontalTabGroup As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWindowNewVerticalTabGroup As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuWindowClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonItem3 As TD.SandBar.ButtonItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents NaviBar1 As Guifreaks.NavigationBar.NaviBar
    Friend WithEvents MenuBarItem6 As TD.SandBar.MenuBarItem
    Friend WithEvents MenuBarItem7 As TD.SandBar.MenuBarItem
    Friend WithEvents MenuBarItem8 As TD.SandBar.MenuBarItem
    Friend WithEvents MenuBarItem9 As TD.SandBar.MenuBarItem
    Friend WithEvents MenuBarItem10 As TD.SandBar.MenuBarItem
    Friend WithEvents DockContainer1 As TD.SandDock.DockContainer
    Friend WithEvents StatusBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.StatusBar
    Friend WithEvents StatusBarItem1 As TD.SandBar.StatusBarItem
    Friend WithEvents MenuBar2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.MenuBar
    Friend WithEvents MenuBarItem11 As TD.SandBar.MenuBarItem
    Friend WithEvents MenuBarItem12 As TD.SandBar.MenuBarItem
    Friend WithEvents MenuBarItem13 As TD.SandBar.MenuBarItem
    Friend WithEvents MenuBarItem14 As TD.SandBar.MenuBarItem
    Friend WithEvents MenuBarItem15 As TD.SandBar.MenuBarItem
    Friend WithEvents ToolBarStandard As GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
    Friend WithEvents ToolBarCompressedAir As GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
    Friend WithEvents ToolBarBoiler As GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
    Friend WithEvents ToolBarRefrigeration As GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
    Friend WithEvents cmdTheme1 As TD.SandBar.ButtonItem
    Friend WithEvents cmdTheme2 As TD.SandBar.ButtonItem
    Friend WithEvents cmdTheme3 As TD.SandBar.ButtonItem
    Friend WithEvents cmdTheme4 As TD.SandBar.ButtonItem
    Friend WithEvents cmdTheme5 As TD.SandBar.ButtonItem
    Friend WithEvents cmdTheme6 As TD.SandBar.ButtonItem
    Friend WithEvents DockContainer2 As TD.SandDock.DockContainer
    Friend WithEvents ToolBarThermalEquipment As GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
End Class
