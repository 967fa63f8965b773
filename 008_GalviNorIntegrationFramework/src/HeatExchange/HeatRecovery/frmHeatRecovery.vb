' Hosts the WPF heat-recovery view inside a Windows Forms window and connects the form's equipment
' bar and context menu to the controller. The constructor builds the WPF control for the base and
' proposed streams, docks it in WpfHoster, then builds the context menu and subscribes the
' handlers. RefreshForm recomputes the bar's title and copy state from both models and the
' controller; it runs on Load and whenever the controller raises UtilityModelChanged. Copy, delete
' and rename requests all identify the stream by Me.Name, so the form's name must match the
' stream's name in the models.
#Region " Imports "
Imports System.Windows.Forms
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams
#End Region

Namespace HeatExchange.HeatRecovery
Partial Public Class frmHeatRecovery
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AMVCForm

#Region " Attribut "
    ''' <summary>
    ''' WPF control created once in the constructor; ChangeSelectedTab forwards to it and does
    ''' nothing while it is Nothing.
    ''' </summary>
    Private mobjHeatRecovery As ucHeatRecovery
#End Region

#Region " Constructor "

    ''' <summary>
    ''' The stream form of the controller: the WPF ucHeatRecovery, built for both streams, is
    ''' hosted in WpfHoster.
    ''' </summary>
    Public Sub New(ByVal controller As HeatRecoveryController, ByVal modelBase As HeatRecoveryModel, ByVal modelProposed As HeatRecoveryModel, _
                   ByVal baseStream As HeatRecoveryStream, ByVal proposedStream As HeatRecoveryStream)
        MyBase.New(controller, modelBase, modelProposed)
        InitializeComponent()

        ' WpfHoster and UcEquipmentBar1 exist only after InitializeComponent, so the WPF control
        ' and its ElementHost bridge are built after it; the host is docked to fill the whole
        ' panel.
        mobjHeatRecovery = New ucHeatRecovery(controller, modelBase, modelProposed, baseStream, proposedStream)
        Dim objHost As New System.Windows.Forms.Integration.ElementHost()
        objHost.Dock = DockStyle.Fill
        objHost.Child = mobjHeatRecovery
        WpfHoster.Controls.Add(objHost)

        ' The context menu depends on the stream types, and the handlers are added only once the
        ' host and bar are in place.
        InitializeForm(baseStream, proposedStream)
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' The copyable lists are the streams of each model: a stream can be copied from the case
    ''' that holds it.
    ''' </summary>
    Private ReadOnly Property mcolCopyableBaseEquipment As BaseFramework.BaseEquipmentList
        Get
            Return mobjModelBase.Equipments
        End Get
    End Property

    Private ReadOnly Property mcolCopyableProposedEquipment As BaseFramework.BaseEquipmentList
        Get
            Return mobjModelProposed.Equipments
        End Get
    End Property

#End Region

#Region "Rendering"

    ''' <summary>
    ''' Overloads hides the base ChangeRender by signature; after the base theming, the equipment
    ''' bar is themed separately with the same theme.
    ''' </summary>
    Public Overloads Sub ChangeRender(ByVal colorTheme As ColorThemeType)
        MyBase.ChangeRender(colorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, colorTheme)
    End Sub

#End Region

    Public Sub ChangeSelectedTab(ByVal tabName As String)
        If mobjHeatRecovery Is Nothing Then
            Exit Sub
        End If

        mobjHeatRecovery.ChangeSelectedTab(tabName)
    End Sub

    Private Sub InitializeForm(ByVal baseStream As HeatRecoveryStream, ByVal proposedStream As HeatRecoveryStream)
        Dim contextMenu As ContextMenuStrip = New ContextMenuStrip()

        ' Rename is offered only when neither stream is a FurnaceLoopElement, while Delete is
        ' always added; And evaluates both TypeOf tests, which have no side effects.
        If Not TypeOf (baseStream) Is FurnaceLoopElement And Not TypeOf (proposedStream) Is FurnaceLoopElement Then
            contextMenu.Items.Add(ResourcesUtil.GetString(563))
            ' The item just added is always the last one, so its Name and Click handler are set
            ' through Count - 1.
            contextMenu.Items(contextMenu.Items.Count - 1).Name = "cmdRename"
            AddHandler contextMenu.Items(contextMenu.Items.Count - 1).Click, AddressOf OnRenameClick
        End If

        contextMenu.Items.Add(ResourcesUtil.GetString(557))
        contextMenu.Items(contextMenu.Items.Count - 1).Name = "cmdDelete"
        AddHandler contextMenu.Items(contextMenu.Items.Count - 1).Click, AddressOf OnDeleteClick

        Me.ContextMenuStrip = contextMenu
    End Sub

    Public Overrides Sub RefreshForm()
        ' The title joins a resource text with the form name, e.g. a form named "HR1" gets "<text>
        ' - HR1".
        UcEquipmentBar1.Title = ResourcesUtil.GetString(5009) + " - " + Me.Name
        ' Each flag tells the bar whether a stream of this name is present in the base or the
        ' proposed equipment list.
        UcEquipmentBar1.UpdateCopyCombobox(mcolCopyableBaseEquipment.Contains(Me.Name), mcolCopyableProposedEquipment.Contains(Me.Name))

        ' The controller must implement IHRViewToControllerTunnel for this cast; each copy
        ' direction is blocked when the controller reports it is not allowed for this name.
        UcEquipmentBar1.BlockCopyBaseToProposed = Not CType(mobjController, IHRViewToControllerTunnel).CanCopyFromBaseToProposed(Me.Name)
        UcEquipmentBar1.BlockCopyProposedToBase = Not CType(mobjController, IHRViewToControllerTunnel).CanCopyFromProposedToBase(Me.Name)
    End Sub


    ''' <summary>
    ''' The base handlers are added first; RemoveEventHandlers mirrors this list, so any handler
    ''' added here must also be removed there.
    ''' </summary>
    Protected Overrides Sub AddEventHandlers()
        MyBase.AddEventHandlers()
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf OnCopyBaseToProposedClick
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf OnCopyProposedToBaseClick
        AddHandler UcEquipmentBar1.Delete, AddressOf OnDeleteClick
        AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
        ' A utility model change triggers RefreshForm, so the copy state follows the controller.
        AddHandler CType(mobjController, HeatRecoveryController).UtilityModelChanged, AddressOf OnUtilityModelChanged
    End Sub

    Protected Overloads Overrides Sub RemoveEventHandlers()
        RemoveHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf OnCopyBaseToProposedClick
        RemoveHandler UcEquipmentBar1.CopyProposedToBase, AddressOf OnCopyProposedToBaseClick
        RemoveHandler UcEquipmentBar1.Delete, AddressOf OnDeleteClick
        RemoveHandler UcEquipmentBar1.Print, AddressOf PrintReport
        RemoveHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
        ' The controller subscription is removed only while a controller is set; the bar handlers
        ' are removed unconditionally.
        If mobjController IsNot Nothing Then
            RemoveHandler CType(mobjController, HeatRecoveryController).UtilityModelChanged, AddressOf OnUtilityModelChanged
        End If
    End Sub

    Protected Sub OnCopyBaseToProposedClick()
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
    End Sub

    Protected Sub OnCopyProposedToBaseClick()
        mobjController.CopyEquipmentProposedToBase(Me.Name, False)
    End Sub

    ''' <summary>
    ''' Shared by the bar's Delete event and, through the EventArgs overload, the context-menu
    ''' Delete item.
    ''' </summary>
    Protected Sub OnDeleteClick()
        If mobjController Is Nothing Then
            Exit Sub
        End If
        mobjController.Delete(Me.Name)
    End Sub


    ''' <summary>
    ''' Adapter with the Click signature so the menu item can reach the parameterless delete.
    ''' </summary>
    Protected Sub OnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OnDeleteClick()
    End Sub

    Protected Sub OnRenameClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If mobjController Is Nothing Then
            Exit Sub
        End If

        ' The controller receives the current form name, which identifies the stream to rename.
        mobjController.Rename(Me.Name)
    End Sub

    ''' <summary>
    ''' Copy availability can change with the utility model, so the whole bar is recomputed.
    ''' </summary>
    Protected Sub OnUtilityModelChanged()
        RefreshForm()
    End Sub

    ''' <summary>
    ''' The controller names the form after the stream once it is built, so the bar is filled when
    ''' the form is shown.
    ''' </summary>
    Private Sub OnFormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        RefreshForm()
    End Sub

End Class
End Namespace
