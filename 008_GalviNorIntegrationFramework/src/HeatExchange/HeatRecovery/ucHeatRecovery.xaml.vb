' WPF control that shows the base and proposed versions of one heat-recovery stream side by side,
' with a results panel beneath. The constructor only stores the controller, models and streams and
' subscribes to both models' EquipmentUpdated. The child panels are created on the first Loaded,
' where they replace the designer placeholders in MainGrid. The two stream panels share their
' selected tab through a two-way binding, and the results panel type depends on whether either
' stream is a FeedwaterStream. Model updates push each panel's stream back into it, and
' RefreshForm refreshes only the results.
#Region ".Net Imports"
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
#End Region

#Region "Framework Imports"
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.BaseFramework.Model
#End Region

#Region "Library Imports"
#End Region

Namespace HeatExchange.HeatRecovery
Partial Public Class ucHeatRecovery
    Inherits System.Windows.Controls.UserControl
    Implements GalviNor.Integration.Framework.BaseFramework.View.IForm

#Region "Constructors"
    ''' <summary>
    ''' Loads the XAML; the full constructor chains here so named elements such as MainGrid exist
    ''' before use.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal controller As HeatRecoveryController, ByVal baseModel As HeatRecoveryModel, ByVal proposedModel As HeatRecoveryModel, ByVal baseStream As HeatRecoveryStream, ByVal proposedStream As HeatRecoveryStream)
        Me.New()

        mobjBaseStream = baseStream
        mobjProposedStream = proposedStream

        Me.mobjController = controller
        mobjBaseModel = baseModel
        mobjProposedModel = proposedModel

        ' baseModel and proposedModel must not be Nothing here, because AddHandler on an event of
        ' a Nothing instance throws.
        AddEventHandlers()
    End Sub
#End Region

#Region "Attributes"

    'Controller
    Private mobjController As HeatRecoveryController

    'Model
    Private mobjBaseStream As Stream.HeatRecoveryStream
    Private mobjProposedStream As Stream.HeatRecoveryStream
    Private mobjBaseModel As HeatRecoveryModel
    Private mobjProposedModel As HeatRecoveryModel

    'View
    Private mucResults As ucResults

    ''' <summary>
    ''' Nothing until the first Loaded; the guards in ChangeSelectedTab, OnLoaded and OnModelChanged
    ''' rely on that.
    ''' </summary>
    Private mucBaseStream As ucHeatRecoveryStream
    Private mucProposedStream As ucHeatRecoveryStream

#End Region

#Region "Properties"
#End Region

#Region "Methods"

    Public Sub ChangeRender(ByVal theme As ColorThemeType)
    End Sub

    ''' <summary>
    ''' Each existing panel is told the tab; the two-way binding would also carry the proposed
    ''' panel's tab to the base panel.
    ''' </summary>
    Public Sub ChangeSelectedTab(ByVal tabName As String)
        If mucBaseStream IsNot Nothing Then
            mucBaseStream.ChangeSelectedTab(tabName)
        End If

        If mucProposedStream IsNot Nothing Then
            mucProposedStream.ChangeSelectedTab(tabName)
        End If
    End Sub

    ''' <summary>
    ''' The base name wins; the proposed name is used when there is no base stream, and "" is
    ''' returned when both are Nothing.
    ''' </summary>
    Private Function GetStreamName() As String
        If mobjBaseStream IsNot Nothing Then
            Return mobjBaseStream.Name
        ElseIf mobjProposedStream IsNot Nothing Then
            Return mobjProposedStream.Name
        End If

        Return ""
    End Function

    Public Sub AddEventHandlers() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.AddEventHandlers
        ' Both models feed the same handler, which updates both panels whichever model raised the
        ' event.
        AddHandler CType(mobjBaseModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
        AddHandler CType(mobjProposedModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
    End Sub

    Public Sub RemoveEventHandlers() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.RemoveEventHandlers
        RemoveHandler CType(mobjBaseModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
        RemoveHandler CType(mobjProposedModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
    End Sub

    ''' <summary>
    ''' Only the results panel is refreshed; the stream panels update through OnModelChanged.
    ''' </summary>
    Public Sub RefreshForm() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.RefreshForm
        Me.RefreshResults()
    End Sub

    Private Sub RefreshResults()
        If mucResults Is Nothing Then
            Exit Sub
        End If

        mucResults.RefreshForm()
    End Sub

#End Region

#Region "Event Handlers - From Controls"

    Protected Sub OnLoaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Loaded
        ' The placeholders are removed each time Loaded fires, before the check for already-built
        ' panels.
        Me.MainGrid.Children.Remove(Me.BaseStream)
        Me.MainGrid.Children.Remove(Me.ProposedStream)
        Me.MainGrid.Children.Remove(Me.PanelResults)

        ' The panels are built once; a later Loaded only refreshes the results.
        If mucBaseStream IsNot Nothing Then
            ' A repeated Loaded, e.g. after re-hosting, keeps the existing panels and binding.
            RefreshResults()
            Exit Sub
        End If

        ' Create and Bind Streams
        mucBaseStream = New ucHeatRecoveryStream(mobjController, mobjBaseModel, mobjBaseStream)
        ' Base goes in column 0 and proposed in column 1 of row 0; the results span both columns
        ' in row 1.
        mucBaseStream.SetValue(Grid.RowProperty, 0)
        mucBaseStream.SetValue(Grid.ColumnProperty, 0)
        MainGrid.Children.Add(mucBaseStream)

        mucProposedStream = New ucHeatRecoveryStream(mobjController, mobjProposedModel, mobjProposedStream)
        mucProposedStream.SetValue(Grid.RowProperty, 0)
        mucProposedStream.SetValue(Grid.ColumnProperty, 1)
        MainGrid.Children.Add(mucProposedStream)

        ' The base panel's SelectedTab is bound two-way to the proposed panel's, so switching the
        ' tab in either panel switches the other.
        Dim binding As New System.Windows.Data.Binding
        binding.Mode = BindingMode.TwoWay
        binding.Source = mucProposedStream
        binding.Path = New PropertyPath("SelectedTab")

        mucBaseStream.SetBinding(ucHeatRecoveryStream.SelectedTabProperty, binding)


        ' Or evaluates both tests; TypeOf on Nothing is False, so a Nothing base with a
        ' FeedwaterStream proposed still gives feedwater results.
        If TypeOf (mobjBaseStream) Is FeedwaterStream Or TypeOf (mobjProposedStream) Is FeedwaterStream Then
            ' Both result types are stored in the ucResults field and used only through
            ' RefreshForm.
            mucResults = New ucFeedwaterResults(mobjController, GetStreamName())
        Else
            mucResults = New ucHeatRecoveryResults(mobjController, GetStreamName())
        End If

        mucResults.SetValue(Grid.RowProperty, 1)
        mucResults.SetValue(Grid.ColumnSpanProperty, 2)
        MainGrid.Children.Add(mucResults)

        RefreshResults()
    End Sub

    ''' <summary>
    ''' A panel without a stream looks one up by name in its own model; a panel that has one is
    ''' given the same stream again, so its shown values are reapplied.
    ''' </summary>
    Protected Sub OnModelChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mucBaseStream IsNot Nothing Then
            If mucBaseStream.Stream Is Nothing Then
                mucBaseStream.UpdateStream(mobjBaseModel.GetEquipment(GetStreamName()))
            Else
                mucBaseStream.UpdateStream(mucBaseStream.Stream)
            End If
        End If

        If mucProposedStream IsNot Nothing Then
            If mucProposedStream.Stream Is Nothing Then
                mucProposedStream.UpdateStream(mobjProposedModel.GetEquipment(GetStreamName()))
            Else
                mucProposedStream.UpdateStream(mucProposedStream.Stream)
            End If
        End If
    End Sub


#End Region

End Class
End Namespace
