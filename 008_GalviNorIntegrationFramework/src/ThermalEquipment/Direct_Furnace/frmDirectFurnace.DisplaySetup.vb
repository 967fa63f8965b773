' Sets up how the direct furnace form looks: it applies a colour theme to the tab control and
' collapsible panels, refills the three fossil fuel selectors, builds the rename/delete context
' menu, fills both material type combo boxes, and hides or shows tab pages. A hidden tab page is
' moved into mobjTabList under its name, and ShowTabControl takes that same page object back from
' the list. A page must go through HideTabControl before it can be shown again.
#Region "Imports"

Imports System.Windows.Forms.DataVisualization.Charting
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Units.Enumerations
Imports GalviNor.Integration.Framework.ThermalEquipment.Boiler_Room
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.ThermalEquipment.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.LanguageResources
#End Region

Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements Boiler_Room.Boilerroom_System.IBoilerForm(Of DirectFurnace), BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

#Region "Constants - STR"
#End Region

#Region "Attributes & Properties"
#End Region

#Region "Controls"
#End Region

#Region "Methods"

    ''' <summary>
    ''' The form's own back and fore colours are set first. Each panel is then themed, and
    ''' RefreshControlBackColor runs last so the whole control tree gets the new back colour.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType)
        BackColor = Util.Form.ColorTheme.WindowColor(Theme)
        ForeColor = Util.Form.ColorTheme.ForeColor(Theme)

        'TabPages
        Util.Form.ColorTheme.ApplyThemeTo(TabControl1, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelGeneralDescription, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelFossilFuel1, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelOther, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelInjection, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsibleMaterial, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelCoolingCircuit, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelResults, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelWalls, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelOpenings, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(UcCollapsiblePanelFluegas, Theme)
        Util.Form.ColorTheme.RefreshControlBackColor(Me, Theme)
    End Sub

    Public Sub ReloadFuels()
        ' If a load is already in progress, the method returns without refilling anything.
        If IsLoading Then Return
        ' The loading flag stays raised while all three selectors are refilled. RefreshForm then
        ' runs once, after the flag has been cleared.
        mboolIsLoading = True
        UcFossilFuel1.InitializeFossilFuels(Fuels.GenerateFuelNameList(True))
        UcFossilFuel2.InitializeFossilFuels(Fuels.GenerateFuelNameList(True))
        UcFossilFuel3.InitializeFossilFuels(Fuels.GenerateFuelNameList(True))
        mboolIsLoading = False
        RefreshForm()
    End Sub


    Private Sub InitializeContextMenu()
        Dim objContextMenu As New ContextMenuStrip()
        objContextMenu.Items.Add(ResourcesUtil.GetString(STR_RENAME))
        objContextMenu.Items.Add(ResourcesUtil.GetString(STR_DELETE))
        ' The items are reached by index, so the names and handlers follow the order of the two
        ' Add calls: rename is item 0 and delete is item 1.
        objContextMenu.Items(0).Name = "cmdRename"
        objContextMenu.Items(1).Name = "cmdDelete"
        ContextMenuStrip = objContextMenu

        AddHandler objContextMenu.Items(0).Click, AddressOf Rename
        AddHandler objContextMenu.Items(1).Click, AddressOf Delete
    End Sub

    Private Sub InitializeCboMaterialType()
        DirectFurnaceEnumFunctions.FeedFurnaceMaterialTypeToCombobox(cboBaseMaterialType)
        DirectFurnaceEnumFunctions.FeedFurnaceMaterialTypeToCombobox(cboProposedMaterialType)
    End Sub

    Private Sub HideTabControl(Name As String)
        ' Hiding a page that is not on the tab control does nothing, so calling this twice is
        ' harmless.
        If Not TabControl1.TabPages.ContainsKey(Name) Then Return
        Dim objTab As TabPage = TabControl1.TabPages(Name)
        ' The page object is kept rather than discarded, so ShowTabControl can restore it with its
        ' controls intact.
        mobjTabList.Add(objTab)
        TabControl1.TabPages.RemoveByKey(Name)
    End Sub

    Private Sub ShowTabControl(Name As String)
        ' Only a page that was hidden through HideTabControl can be shown. The second check stops
        ' the same page from being added twice.
        If Not mobjTabList.ContainsKey(Name) Then Return
        If TabControl1.TabPages.ContainsKey(Name) Then Return

        Dim objTab As TabPage = mobjTabList.Item(Name)
        ' TabPages.Add appends at the end, so a restored page appears after the visible tabs, not
        ' in its earlier position.
        TabControl1.TabPages.Add(objTab)
        mobjTabList.RemoveByKey(Name)
    End Sub

#End Region
End Class
End Namespace
