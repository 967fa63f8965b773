' Edits one heat recovery stream of a model through tabs that are chosen by the stream's runtime
' type. A feedwater stream gets four chained tabs (information, make-up, condensate return,
' feedwater), a furnace loop element gets one exchanger panel in a border instead of tabs, and any
' other heat recovery stream gets information and heating-sequence tabs. The control works on a
' clone held in the Stream dependency property. When the model raises EquipmentUpdated, the stream
' is fetched again by name and passed to UpdateStream. Property changes on a clone attached there
' are pushed back through the controller's UpdateEquipment.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form

Namespace HeatExchange.HeatRecovery
Partial Public Class ucHeatRecoveryStream
    Implements BaseFramework.View.IMultiLangualForm
    ''' <summary>
    ''' Set only by the second constructor, so a control made with the parameterless one has no
    ''' model or controller.
    ''' </summary>
    Private mobjModel As HeatRecoveryModel
    Private mobjController As HeatRecoveryController
    Private Const STR_INFORMATIONS As Integer = 5112
    Private Const STR_HEATING_SEQUENCE As Integer = 5101
    Private Const STR_MAKE_UP As Integer = 5110
    Private Const STR_CONDENSATE_RETURN As Integer = 5111
    Private Const STR_FEEDWATER As Integer = 565

    ''' <summary>
    ''' Set in the constructor from the controller's IsModelBaseOrProposed for this model; bindings
    ''' reach it because DataContext is the control itself.
    ''' </summary>
    Public Shared ReadOnly IsProposedProperty As DependencyProperty = DependencyProperty.Register(
            "IsProposed", GetType(Boolean), GetType(ucHeatRecoveryStream))

    ''' <summary>
    ''' AffectsArrange makes WPF redo the arrange pass whenever a different stream object is
    ''' assigned.
    ''' </summary>
    Public Shared ReadOnly StreamProperty As DependencyProperty =
        DependencyProperty.Register("Stream", GetType(Stream.HeatRecoveryStream), GetType(ucHeatRecoveryStream), New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsArrange))

    Public Shared ReadOnly SelectedTabProperty As DependencyProperty =
        DependencyProperty.Register("SelectedTab", GetType(String), GetType(ucHeatRecoveryStream))

    Public Property IsProposed() As Boolean
        Get
            Return CBool(GetValue(IsProposedProperty))
        End Get
        Set(ByVal value As Boolean)
            SetValue(IsProposedProperty, value)
        End Set
    End Property

    Public Property SelectedTab() As String
        Get
            Return CStr(GetValue(SelectedTabProperty))
        End Get
        Set(value As String)
            SetValue(SelectedTabProperty, value)
        End Set
    End Property

    Public Property Stream() As Stream.HeatRecoveryStream
        Get
            Return CType(GetValue(StreamProperty), Stream.HeatRecoveryStream)
        End Get
        Set(value As Stream.HeatRecoveryStream)
            SetValue(StreamProperty, value)
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ChangeRender(Nothing)
        Util.Form.WPF.WpfDefaultBehaviour.InitializeContentControl(Me)
    End Sub

    ''' <summary>
    ''' Me.New must run first so that TabsControl and BorderControl exist before PopulateTabsControl
    ''' fills them; controller must not be Nothing, because IsProposed is read from it.
    ''' </summary>
    Public Sub New(ByVal controller As HeatRecoveryController, ByVal model As HeatRecoveryModel, ByVal stream As Stream.HeatRecoveryStream)
        Me.New()
        mobjController = controller
        mobjModel = model
        If stream IsNot Nothing Then
            ' Cloning makes the tabs edit a copy instead of the model's own instance; with a
            ' Nothing stream every TypeOf test in PopulateTabsControl fails and no tabs are added.
            Me.Stream = CType(stream.Clone(), Stream.HeatRecoveryStream)
        End If
        Me.IsProposed = mobjController.IsModelBaseOrProposed(mobjModel)
        Me.DataContext = Me

        AddEventHandlers()
        PopulateTabsControl()
    End Sub

    Public Sub ChangeRender(ByVal theme As ColorThemeType)

    End Sub

    Public Sub ChangeSelectedTab(ByVal tabName As String)
        SelectedTab = tabName
    End Sub

    ''' <summary>
    ''' Each Back or Next button carries a neighbouring tab's header text as its content, which
    ''' OnBackOrNextButtonClick matches to find the target tab; a Nothing name leaves that button
    ''' out, as on the first and last tab.
    ''' </summary>
    Private Function CreateTabItem(
                            ByVal header As String, ByVal content As ContentControl,
                            ByVal previousTabName As String, ByVal nextTabName As String) As TabItem
        Dim _item As New TabItem
        Dim _itemPanel As New Grid()
        Dim _PreviousButton As New BaseFramework.CustomControl.Wpf.BackButton()
        Dim _NextButton As New BaseFramework.CustomControl.Wpf.NextButton()

        AddHandler _PreviousButton.Click, AddressOf OnBackOrNextButtonClick
        AddHandler _NextButton.Click, AddressOf OnBackOrNextButtonClick

        _PreviousButton.Content = previousTabName
        _NextButton.Content = nextTabName

        _PreviousButton.HorizontalAlignment = HorizontalAlignment.Left
        _PreviousButton.VerticalAlignment = VerticalAlignment.Bottom

        _NextButton.HorizontalAlignment = HorizontalAlignment.Right
        _NextButton.VerticalAlignment = VerticalAlignment.Bottom

        _itemPanel.Children.Add(content)
        If previousTabName IsNot Nothing Then _itemPanel.Children.Add(_PreviousButton)
        If nextTabName IsNot Nothing Then _itemPanel.Children.Add(_NextButton)

        _item.Content = _itemPanel
        _item.Header = header

        Return _item
    End Function

    Private Sub PopulateTabsControl()
        ' Once tabs exist, later calls keep them with the controls built for the first stream; the
        ' furnace branch adds no tabs, so each call there builds a new exchanger panel.
        If TabsControl.Items.Count > 0 Then
            Return
        End If
        ' The feedwater and furnace loop cases are tested before the general HeatRecoveryStream
        ' branch.
        If TypeOf (Stream) Is FeedwaterStream Then
            Dim mu = CType(mobjModel.Equipments.Find(CType(Stream, FeedwaterStream).MakeUpName), MakeUpStream)
            Dim cond = CType(mobjModel.Equipments.Find(CType(Stream, FeedwaterStream).CondensateReturnName), CondensateReturnStream)
            ' If the make-up or condensate return stream named by the feedwater stream is not
            ' found, no tabs are added, so a later call can still build all four.
            If mu Is Nothing Or cond Is Nothing Then
                Return
            End If
            ' In each tab the back label equals the previous tab's header and the next label
            ' equals the following one's; for example, the make-up tab links back to information
            ' and on to condensate return.
            TabsControl.Items.Add(
                CreateTabItem(ResourcesUtil.GetString(STR_INFORMATIONS),
                              New ucFeedwaterInfo(mobjController, mobjModel, CType(Stream, FeedwaterStream)),
                              Nothing, ResourcesUtil.GetString(STR_MAKE_UP)))
            TabsControl.Items.Add(
                CreateTabItem(ResourcesUtil.GetString(STR_MAKE_UP),
                              New ucHeatRecoveryExchangers(mobjController, mobjModel, mu),
                              ResourcesUtil.GetString(STR_INFORMATIONS), ResourcesUtil.GetString(STR_CONDENSATE_RETURN)))
            TabsControl.Items.Add(
              CreateTabItem(ResourcesUtil.GetString(STR_CONDENSATE_RETURN),
                            New ucHeatRecoveryExchangers(mobjController, mobjModel, cond),
                            ResourcesUtil.GetString(STR_MAKE_UP), ResourcesUtil.GetString(STR_FEEDWATER)))
            TabsControl.Items.Add(
              CreateTabItem(ResourcesUtil.GetString(STR_FEEDWATER),
                            New ucHeatRecoveryExchangers(mobjController, mobjModel, Stream),
                            ResourcesUtil.GetString(STR_CONDENSATE_RETURN), Nothing))
            ' Index 3 is the feedwater tab, the last of the four just added, so it opens first.
            TabsControl.SelectedIndex = 3
        ElseIf TypeOf (Stream) Is Stream.FurnaceStreams.FurnaceLoopElement Then
            ' Hidden keeps the tab control's layout space while the border shows the single
            ' exchanger panel.
            TabsControl.Visibility = Visibility.Hidden
            BorderControl.Visibility = Visibility.Visible
            BorderControl.Child = New ucHeatRecoveryExchangers(mobjController, mobjModel, Stream)
        ElseIf TypeOf (Stream) Is Stream.HeatRecoveryStream Then
            TabsControl.Items.Add(
                CreateTabItem(ResourcesUtil.GetString(STR_INFORMATIONS),
                              New ucHeatRecoveryInfo(mobjController, mobjModel, Stream),
                              Nothing, ResourcesUtil.GetString(STR_HEATING_SEQUENCE)))
            TabsControl.Items.Add(
              CreateTabItem(ResourcesUtil.GetString(STR_HEATING_SEQUENCE),
                            New ucHeatRecoveryExchangers(mobjController, mobjModel, Stream),
                            ResourcesUtil.GetString(STR_INFORMATIONS), Nothing))
        End If
    End Sub

    Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        ' The model's event list keeps a reference to this control until RemoveEventHandlers
        ' detaches the same handler.
        AddHandler CType(mobjModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
    End Sub

    Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        RemoveHandler CType(mobjModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
    End Sub

    Public Sub RefreshForm() Implements BaseFramework.View.IMultiLangualForm.RefreshForm

    End Sub

    Public Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels

    End Sub

    Public Sub UpdateStream(ByVal newStream As Framework.HeatExchange.Stream.HeatRecoveryStream)
        ' Equality is whatever HeatRecoveryStream.Equals reports for the current clone. An equal
        ' stream only retries the tab build, which does nothing once tabs exist; a different
        ' stream replaces the clone.
        Dim _isSameStream As Boolean = If(Stream IsNot Nothing, Stream.Equals(newStream), False)

        If _isSameStream Then
            PopulateTabsControl()
        Else

            If Stream IsNot Nothing Then
                ' Detaching first stops edits to the old clone from reaching the controller after
                ' it is replaced.
                RemoveHandler Stream.PropertyChanged, AddressOf OnStreamPropertyChanged
                Stream = Nothing
            End If

            If newStream IsNot Nothing Then
                ' The new clone gets the PropertyChanged handler, so its edits are forwarded
                ' through OnStreamPropertyChanged.
                Stream = CType(newStream.Clone(), Stream.HeatRecoveryStream)
                AddHandler Stream.PropertyChanged, AddressOf OnStreamPropertyChanged
            End If

            PopulateTabsControl()

        End If


    End Sub

    Protected Sub OnBackOrNextButtonClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim bt = TryCast(sender, Button)
        If bt IsNot Nothing Then
            ' Matching is by header text. For example, the Next button on the make-up tab holds
            ' the condensate return string, which equals the third tab's header, so that tab is
            ' selected; if two headers share the same text, the first one wins.
            For Each t As TabItem In CType(TabsControl.Items, IEnumerable)
                If t.Header.ToString.Equals(bt.Content.ToString) Then
                    TabsControl.SelectedItem = t
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' UpdateFormLabels has an empty body here, so loading changes no labels.
    ''' </summary>
    Protected Sub OnLoaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        UpdateFormLabels()
    End Sub

    ''' <summary>
    ''' Every equipment update in the model re-fetches by the current stream's name; a Find result
    ''' of Nothing reaches UpdateStream as newStream.
    ''' </summary>
    Protected Sub OnModelChanged(sender As Object, e As EventArgs)
        If Stream Is Nothing Then
            Return
        End If
        UpdateStream(CType(mobjModel.Equipments.Find(Stream.Name), Stream.HeatRecoveryStream))
    End Sub

    Protected Sub OnStreamPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Sends the whole clone with this control's model. If that update raises EquipmentUpdated,
        ' OnModelChanged runs next and UpdateStream compares the fetched stream with this clone.
        mobjController.UpdateEquipment(Stream, mobjModel, True)
    End Sub
End Class
End Namespace
