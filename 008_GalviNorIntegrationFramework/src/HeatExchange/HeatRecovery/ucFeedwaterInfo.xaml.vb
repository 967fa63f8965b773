' A WPF user control shows one feedwater stream with the boilers and deaerators it can be linked
' to, binding its XAML to its own dependency properties. The control holds a clone of the model's
' stream and remembers the stream's name. Edits to the clone raise PropertyChanged, which pushes
' the clone back through the controller. Model and unit changes look the stream up again by name
' and re-clone it. Loading and utility-model changes rebuild the link dictionaries through the
' controller's IHRViewToControllerTunnel interface. The full constructor must be used, since the
' event wiring needs its controller and model, and RemoveEventHandlers detaches that wiring again.
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Windows
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.DataGrid
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form


Namespace HeatExchange.HeatRecovery

Partial Public Class ucFeedwaterInfo
    Inherits Controls.UserControl
    Implements IMultiLangualForm

    'Language constant should always start with heat recovery constant
    Private Const STR_BOILER_LINKED_TO As Integer = 1700
    ''' <summary>
    ''' Resource ids that UpdateFormLabels looks up for the current language.
    ''' </summary>
    Private Const STR_DEAERATOR_LINKED_TO As Integer = 1701
    Private Const STR_MAKEUP_PERCENTAGE As Integer = 1704

    Private mobjModel As HeatRecoveryModel
    Private mobjController As HeatRecoveryController
    ''' <summary>
    ''' Set True only while OnLoaded is filling labels and link lists.
    ''' </summary>
    Private mboolIsLoading As Boolean = False
    ''' <summary>
    ''' Kept apart from Stream so that OnModelChanged can still look up the stream after Stream has
    ''' been set to Nothing.
    ''' </summary>
    Private mstrStreamName As String = ""
    ''' <summary>
    ''' Dependency properties, so the XAML bindings see each replacement of the stream or of a whole
    ''' link dictionary.
    ''' </summary>
    Public Shared ReadOnly StreamProperty As DependencyProperty =
        DependencyProperty.Register("Stream", GetType(FeedwaterStream), GetType(ucFeedwaterInfo), _
        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsArrange))

    Public Shared ReadOnly LinkedBoilersProperty As DependencyProperty =
       DependencyProperty.Register("LinkedBoilers", GetType(Dictionary(Of String, LinkedEquipmentInfo)), GetType(ucFeedwaterInfo), _
       New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsArrange))

    Public Shared ReadOnly LinkedDeaeratorsProperty As DependencyProperty =
       DependencyProperty.Register("LinkedDeaerators", GetType(Dictionary(Of String, LinkedEquipmentInfo)), GetType(ucFeedwaterInfo), _
       New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsArrange))

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' UpdateStream runs before DataContext is set and handlers are attached, so the first clone is
    ''' in place when bindings resolve.
    ''' </summary>
    Public Sub New(ByVal Controller As HeatRecoveryController, _
                   ByVal Model As HeatRecoveryModel, ByVal Stream As FeedwaterStream)
        Me.New()

        mobjController = Controller
        mobjModel = Model

        UpdateStream(Stream)

        ' Bindings in the XAML resolve against this control's own properties.
        Me.DataContext = Me

        AddEventHandlers()


    End Sub
    Public Property Stream As FeedwaterStream
        Get
            Return Me.GetValue(StreamProperty)
        End Get
        Set(value As FeedwaterStream)
            Me.SetValue(StreamProperty, value)
        End Set
    End Property



    Public Property LinkedBoilers As Dictionary(Of String, LinkedEquipmentInfo)
        Get
            Return Me.GetValue(LinkedBoilersProperty)
        End Get
        Set(value As Dictionary(Of String, LinkedEquipmentInfo))
            Me.SetValue(LinkedBoilersProperty, value)
        End Set
    End Property
    Public Property LinkedDeaerators As Dictionary(Of String, LinkedEquipmentInfo)
        Get
            Return Me.GetValue(LinkedDeaeratorsProperty)
        End Get
        Set(value As Dictionary(Of String, LinkedEquipmentInfo))
            Me.SetValue(LinkedDeaeratorsProperty, value)
        End Set
    End Property
    Public Sub ChangeRender(ByVal Theme As ColorThemeType)

    End Sub

    ''' <summary>
    ''' Dereferences both mobjModel and mobjController, so these must already be assigned by the
    ''' full constructor.
    ''' </summary>
    Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        AddHandler CType(mobjModel, Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
        AddHandler mobjController.UnitManager.UnitManagerChanged, AddressOf OnUnitManagerChanged
        AddHandler mobjController.UtilityModelChanged, AddressOf OnUtilityModelChanged
    End Sub

    Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        RemoveHandler CType(mobjModel, Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
        RemoveHandler mobjController.UnitManager.UnitManagerChanged, AddressOf OnUnitManagerChanged
        RemoveHandler mobjController.UtilityModelChanged, AddressOf OnUtilityModelChanged
    End Sub

    Public Sub RefreshForm() Implements BaseFramework.View.IMultiLangualForm.RefreshForm

    End Sub
    ''' <summary>
    ''' Replaces the dictionary as a whole, not its entries, so the dependency property changes and
    ''' the bound list redraws.
    ''' </summary>
    Private Sub RefreshLinkedBoilersInfo()

        If mobjController Is Nothing Then Return
        If Stream Is Nothing Then Return
        LinkedBoilers = DirectCast(mobjController, IHRViewToControllerTunnel) _
        .GetLinkedBoilersInfo(Stream.Name, mobjModel)
    End Sub
    Private Sub RefreshLinkedDeaeratorsInfo()

        If mobjController Is Nothing Then Return
        If Stream Is Nothing Then Return
        LinkedDeaerators = DirectCast(mobjController, IHRViewToControllerTunnel) _
        .GetLinkedDeaeratorsInfo(Stream.Name, mobjModel)
    End Sub
    ''' <summary>
    ''' Equal streams return early, so the PropertyChanged handler is never attached twice to the
    ''' same clone.
    ''' </summary>
    Public Sub UpdateStream(ByVal NewStream As FeedwaterStream)
        If Me.Stream IsNot Nothing AndAlso Me.Stream.Equals(NewStream) Then Return
        If Me.Stream IsNot Nothing Then
            ' Detaching first stops an old clone from pushing updates after it has been replaced.
            RemoveHandler Me.Stream.PropertyChanged, AddressOf Me.OnStreamPropertyChanged
            Me.Stream = Nothing
        End If
        If NewStream IsNot Nothing Then

            ' A clone keeps edits in this form off the model's object until
            ' OnStreamPropertyChanged sends them through the controller.
            Me.Stream = DirectCast(NewStream.Clone, FeedwaterStream)
            mstrStreamName = Stream.Name
            AddHandler Me.Stream.PropertyChanged, AddressOf Me.OnStreamPropertyChanged

        End If
    End Sub
    Public Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels

        lbBoilerLinkedTo.Text = ResourcesUtil.GetString(STR_BOILER_LINKED_TO, LanguageSelection.Default)
        lbDeaeratorLinkedTo.Text = ResourcesUtil.GetString(STR_DEAERATOR_LINKED_TO, LanguageSelection.Default)
        lbMakeUpPercentage.Text = ResourcesUtil.GetString(STR_MAKEUP_PERCENTAGE, LanguageSelection.Default)

    End Sub
    Private Sub OnLinkedEquipmentCheckChanged(sender As Object, e As RoutedEventArgs)
        If Not (TypeOf sender Is Controls.CheckBox) Then Return
        Dim chkCheck As Controls.CheckBox = DirectCast(sender, Controls.CheckBox)

        ' Checked and Unchecked also fire when the one-way binding sets IsChecked, not only on
        ' user clicks; a value set by the binding matches the link and is skipped. Content is the
        ' dictionary key, used as the equipment name.
        If chkCheck.IsChecked.Value = DirectCast(chkCheck.DataContext, KeyValuePair(Of String, LinkedEquipmentInfo)).Value.IsLinked Then Return
        ' Sends the equipment name, the stream name and the new checked state, so the controller
        ' can add or remove the link.
        DirectCast(mobjController, IHRViewToControllerTunnel) _
        .LinkEquipmentToFeedwater(chkCheck.Content.ToString, Stream.Name, chkCheck.IsChecked.Value, mobjModel)
    End Sub
    ''' <summary>
    ''' The constructor fills neither labels nor link lists, so both are built here when the control
    ''' is loaded.
    ''' </summary>
    Protected Sub OnLoaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        mboolIsLoading = True
        UpdateFormLabels()

        RefreshLinkedBoilersInfo()
        RefreshLinkedDeaeratorsInfo()

        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Whatever Find returns for the remembered name goes to UpdateStream, so a Nothing result
    ''' clears Stream but keeps mstrStreamName for later lookups.
    ''' </summary>
    Protected Sub OnModelChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateStream(DirectCast(mobjModel.Equipments.Find(mstrStreamName), FeedwaterStream))
    End Sub
    ''' <summary>
    ''' The button's Tag carries the equipment name; a button without a Tag is ignored.
    ''' </summary>
    Protected Sub OnShowEquipmentClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If mobjController Is Nothing Then Return
        If Not (TypeOf sender Is Controls.Button) Then Return
        Dim Button As Controls.Button = DirectCast(sender, Controls.Button)
        If Button.Tag Is Nothing Then Return
        mobjController.ShowHeatRecoveryEquipment(Button.Tag.ToString)
    End Sub
    ''' <summary>
    ''' Any single property change sends the whole clone back to the controller, with True as the
    ''' last argument.
    ''' </summary>
    Protected Sub OnStreamPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

        mobjController.UpdateEquipment(Stream, mobjModel, True)
    End Sub
    ''' <summary>
    ''' A unit change is handled as a model change, so the stream is looked up and re-cloned.
    ''' </summary>
    Protected Sub OnUnitManagerChanged()
        OnModelChanged(Nothing, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Only the link dictionaries are rebuilt here; the held stream clone is left as it is.
    ''' </summary>
    Protected Sub OnUtilityModelChanged()

            RefreshLinkedBoilersInfo()
            RefreshLinkedDeaeratorsInfo()

    End Sub
End Class
End Namespace
