' Provides a WPF user control for editing the ordered chain of heat-recovery exchangers on one
' heat recovery stream. The control edits a clone of the stream it is given and binds its XAML to
' its own private dependency properties. Each stream property change is sent back through
' HeatRecoveryController.UpdateEquipment. Model, unit and utility events from the controller
' reload the clone by name and rebuild the exchanger choices and insertion positions. Adding,
' replacing, reordering and removing exchangers change Stream.Exchangers directly. An exchanger
' already preheating another stream is taken only after the user agrees to remove it there.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel

Imports GalviNor.Integration.LanguageResources

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Threading
Imports System.Windows.Media.Animation

Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU

Namespace HeatExchange.HeatRecovery
    <Runtime.InteropServices.ComVisible(False)>
    Partial Public Class ucHeatRecoveryExchangers
        Inherits UserControl
        Implements IMultiLangualForm

#Region "RessourceNumber"
        ''' <summary>
        ''' Resource string numbers passed to ResourcesUtil.GetString, partly with the current
        ''' language, to localize labels, tooltips, message boxes and the insertion-position list.
        ''' </summary>
        Private Const STR_AT_THE_BEGINNING As Integer = 5117
        Private Const STR_EQUIPMENT_ALREADY_USED_MESSAGE As Integer = 5126
        Private Const STR_EQUIPMENT_ALREADY_USED As Integer = 5119

        Private Const STR_INITIAL_TEMPERATURE As Integer = 1304
        Private Const STR_ADD_EXCHANGER As Integer = 5118
        Private Const STR_USE_BASE_CASE_EXCHANGER As Integer = 1310
        Private Const STR_AFTER As Integer = 5120
        Private Const STR_ADD As Integer = 5121
        Private Const STR_LMTD As Integer = 7503
        Private Const STR_DUTY As Integer = 956
        Private Const STR_FINAL_TEMPERATURE As Integer = 1413
        Private Const STR_DELETE As Integer = 557
        Private Const STR_EXCHANGER_INFORMATION As Integer = 5122
        Private Const STR_SHOW_EXCHANGER As Integer = 5123
        Private Const STR_MOVE_BACK As Integer = 5124
        Private Const STR_MOVE_AFTER As Integer = 5125
        Private Const STR_THIS_EQUIPMENT_IS_ALREADY_USE_TO_PREHEAT As Integer = 5127
        Private Const STR_TO_MAKE As Integer = 5128
        Private Const STR_AVAILABLE_YOU_NEED_TO_REMOVE_IT_FROM_PREHEATING_SEQUENCE As Integer = 5129
#End Region

#Region "Property"
        ''' <summary>
        ''' Private dependency properties that serve as the binding sources for the XAML, since
        ''' DataContext is set to the control itself. AllDivisions feeds the exchanger choices and
        ''' NewDivisionList the insertion positions.
        ''' </summary>
        Private Shared ReadOnly AllDivisionsProperty As DependencyProperty = DependencyProperty.Register("AllDivisions", GetType(List(Of AHRExchanger)), GetType(ucHeatRecoveryExchangers))
        Private Shared ReadOnly IsProposedProperty As DependencyProperty = DependencyProperty.Register("IsProposed", GetType(Boolean), GetType(ucHeatRecoveryExchangers))

        ''' <summary>
        ''' AffectsArrange makes WPF re-arrange the control whenever a different stream clone is
        ''' assigned, as happens on every model update.
        ''' </summary>
        Private Shared ReadOnly StreamProperty As DependencyProperty = _
            DependencyProperty.Register("Stream", _
                                        GetType(HeatRecoveryStream), _
                                        GetType(ucHeatRecoveryExchangers), _
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsArrange))

        Private Shared ReadOnly NewDivisionListProperty As DependencyProperty = _
            DependencyProperty.Register("NewDivisionList", _
                                        GetType(Dictionary(Of Object, String)), _
                                        GetType(ucHeatRecoveryExchangers))


#End Region

#Region "Member"
        ''' <summary>
        ''' Controller and model are set only by the three-argument constructor. The parameterless
        ''' constructor leaves them Nothing, which is why InitializeConverters and
        ''' PopulateFuelTypeList guard against a missing controller.
        ''' </summary>
        Private mobjModel As HeatRecoveryModel
        Private mobjController As HeatRecoveryController
        ''' <summary>
        ''' True while the constructor fills the combo boxes, so that OnTinUnitChanged ignores
        ''' selection events raised by that setup.
        ''' </summary>
        Private mboolIsLoading As Boolean = False
        ''' <summary>
        ''' Reentrancy flag for OnTinUnitChanged. While it is set, OnStreamPropertyChanged does not
        ''' push the stream to the controller.
        ''' </summary>
        Private mboolUnitChanging As Boolean = False
        ''' <summary>
        ''' Name of the stream being edited. OnModelChanged uses it to find the fresh stream in
        ''' mobjModel.Equipments after each model update.
        ''' </summary>
        Private mstrStreamName As String = ""
#End Region

#Region "Constructor"
        ''' <summary>
        ''' Designer constructor. It only loads the XAML and registers the three localized
        ''' preheating warnings as resources under fixed keys, so templates can reference them.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            Me.Resources.Add("strThisEquipmentIsAlreadyUseToPreheat", ResourcesUtil.GetString(STR_THIS_EQUIPMENT_IS_ALREADY_USE_TO_PREHEAT, LanguageSelection.CurrentLanguage))
            Me.Resources.Add("strToMake", ResourcesUtil.GetString(STR_TO_MAKE, LanguageSelection.CurrentLanguage))
            Me.Resources.Add("strAvailableYouNeedToRemoveItFromPreheatingSequence", ResourcesUtil.GetString(STR_AVAILABLE_YOU_NEED_TO_REMOVE_IT_FROM_PREHEATING_SEQUENCE, LanguageSelection.CurrentLanguage))
        End Sub

        ''' <summary>
        ''' Order matters here. Lists, converters and labels are set up while mboolIsLoading is
        ''' True. UpdateStream must run before RefreshAllExchangers and RefreshAddNewExchangerList
        ''' because both read Stream. Handlers are attached only after the stream clone exists.
        ''' </summary>
        Public Sub New(ByVal controller As HeatRecoveryController, ByVal model As HeatRecoveryModel, ByVal stream As HeatRecoveryStream)
            Me.New()
            Me.mobjController = controller
            Me.mobjModel = model
            ' Asks the controller whether this model is the base or the proposed case. The result
            ' is later passed to RemoveDivisionFrom when an exchanger is taken from another
            ' stream.
            IsProposed = mobjController.IsModelBaseOrProposed(mobjModel)
            mboolIsLoading = True
            Call PopulateUnitsList()
            Call PopulateFuelTypeList()
            Call InitializeConverters()
            Call UpdateFormLabels()
            mboolIsLoading = False
            Call UpdateStream(stream)
            ' Binding the control to itself lets the XAML reach the private dependency properties
            ' (Stream, AllDivisions, NewDivisionList, IsProposed) by name.
            Me.DataContext = Me
            'initialise element event handled 
            Call AddEventHandlers()

            RefreshAllExchangers()
            RefreshAddNewExchangerList()
        End Sub
#End Region

#Region "Property"
        Private Property AllDivisions() As List(Of AHRExchanger)
            Get
                Return GetValue(AllDivisionsProperty)
            End Get
            Set(ByVal value As List(Of AHRExchanger))
                SetValue(AllDivisionsProperty, value)
            End Set
        End Property

        Private Property IsProposed() As Boolean
            Get
                Return GetValue(IsProposedProperty)
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsProposedProperty, value)
            End Set
        End Property

        Private Property Stream() As HeatRecoveryStream
            Get
                Return GetValue(StreamProperty)
            End Get
            Set(ByVal value As HeatRecoveryStream)
                SetValue(StreamProperty, value)
            End Set
        End Property

        Private Property NewDivisionList() As Dictionary(Of Object, String)
            Get
                Return GetValue(NewDivisionListProperty)
            End Get
            Set(ByVal value As Dictionary(Of Object, String))
                Call SetValue(NewDivisionListProperty, value)
            End Set
        End Property

#End Region

#Region "Function"
        Public Sub ChangeRender(ByVal theme As GalviNor.Util.Form.ColorThemeType)

        End Sub

        ''' <summary>
        ''' Returns the name of the stream that an exchanger's equipment is attached to. The name is
        ''' found only when the equipment implements INTUEquipment. A null exchanger, null equipment
        ''' or any other equipment type yields an empty name, which then appears as-is in the
        ''' "already used" message.
        ''' </summary>
        Private Function GetExchangerStreamName(ByVal equipmentExchanger As EquipmentExchanger) As String
            If equipmentExchanger Is Nothing Then Return ""
            If equipmentExchanger.Equipment Is Nothing Then Return ""
            If TypeOf equipmentExchanger.Equipment Is INTUEquipment Then
                Return CType(equipmentExchanger.Equipment, INTUEquipment).StreamName
            End If
            Return ""
        End Function

        ''' <summary>
        ''' Each converter gets the UnitManager.GetUnitFor delegate, so it looks up the current unit
        ''' at conversion time instead of keeping a fixed one. Only the inlet temperature unit
        ''' converter also gets SetUnitFor, which lets the unit combo box write the chosen unit
        ''' back.
        ''' </summary>
        Private Sub InitializeConverters()
            If mobjController Is Nothing Then Exit Sub

            ' Set up the binding converter for temperature
            Me.objTinConverter.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, 2)
            Me.objTinConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objTinConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objTinConverter.Field = 2
            ' Set up the unit converter
            Me.objTinUnitConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objTinUnitConverter.SetUnitFor = New AUnitManager.SetUnitForDelegate(AddressOf mobjController.UnitManager.SetUnitFor)
            Me.objTinUnitConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objTinUnitConverter.Field = 2

            Me.objColdSideTinConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objColdSideTinConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objColdSideTinConverter.Field = 2

            Me.objColdSideToutConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objColdSideToutConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objColdSideToutConverter.Field = 2

            Me.objColdSideFlowConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objColdSideFlowConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objColdSideFlowConverter.Field = 3

            Me.objHotSideTinConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objHotSideTinConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objHotSideTinConverter.Field = 2

            Me.objHotSideToutConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objHotSideToutConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objHotSideToutConverter.Field = 2

            Me.objHotSideFlowConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objHotSideFlowConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objHotSideFlowConverter.Field = 3


            Me.objExchangerEnergyConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objExchangerEnergyConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objExchangerEnergyConverter.Field = 102

            Me.objExchangerLMTDConverter.GetUnitFor = New AUnitManager.GetUnitForDelegate(AddressOf mobjController.UnitManager.GetUnitFor)
            Me.objExchangerLMTDConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            Me.objExchangerLMTDConverter.Field = 2

        End Sub

        ''' <summary>
        ''' Rebuilt whenever the controller raises GeneralInformationChanged, so the fuel combo box
        ''' follows changes to the fuel list.
        ''' </summary>
        Private Sub PopulateFuelTypeList()
            If mobjController Is Nothing Then Exit Sub

            Dim fuelTypes As List(Of String) = Combustion.Fuel.Fuels.GenerateFuelNameList(True)
            Me.cboFuelType.ItemsSource = fuelTypes

        End Sub

        ''' <summary>
        ''' Runs during construction while mboolIsLoading is True. The selection changes caused by
        ''' filling cboTinUnit are therefore ignored by OnTinUnitChanged.
        ''' </summary>
        Private Sub PopulateUnitsList()
            ' Fill in the list of units
            UnitsHelper.FeedUnitsToComboBox(Me.cboTinUnit, Units.Temperature.Unit.BaseUnit, 1, Nothing)
        End Sub


        ''' <summary>
        ''' Reloads the exchanger choices from the controller through the IHRViewToControllerTunnel
        ''' interface. Stream must already be set, because its EquipmentType is read here.
        ''' </summary>
        Private Sub RefreshAllExchangers()
            Dim allExchangers As List(Of AHRExchanger)
            allExchangers = DirectCast(mobjController, IHRViewToControllerTunnel).GetAllExchangers(mobjModel)
            ' Clearing the property first makes bound controls see a change even when the
            ' controller returns the same list instance, since a dependency property raises no
            ' change for an identical value.
            AllDivisions = Nothing
            ' Feedwater streams drop the entry at index 1. The list must then hold at least two
            ' entries, or RemoveAt throws.
            If Stream.EquipmentType = BaseEquipmentType.FEEDWATER_STREAM Then allExchangers.RemoveAt(1)
            AllDivisions = allExchangers
        End Sub

        ''' <summary>
        ''' Builds the insertion-position choices as key/label pairs. The key is either the
        ''' localized "at the beginning" text, used as both key and label, or the exchanger after
        ''' which to insert. For example, a non-feedwater stream with exchangers A and B gives three
        ''' entries: the beginning, then "after A" and "after B" built from the localized STR_AFTER
        ''' word. Feedwater streams get no beginning entry.
        ''' </summary>
        Private Sub RefreshAddNewExchangerList()
            If Stream Is Nothing Then Exit Sub
            Dim newExchangerList As New Dictionary(Of Object, String)
            If Not TypeOf Stream Is FeedwaterStream Then newExchangerList.Add(ResourcesUtil.GetString(STR_AT_THE_BEGINNING, LanguageSelection.CurrentLanguage), ResourcesUtil.GetString(STR_AT_THE_BEGINNING, LanguageSelection.CurrentLanguage))
            ' Each exchanger must appear only once in Stream.Exchangers, because Dictionary.Add
            ' throws on a duplicate key.
            For Each objExchanger As AHRExchanger In Stream.Exchangers
                newExchangerList.Add(objExchanger, ResourcesUtil.GetString(STR_AFTER, LanguageSelection.CurrentLanguage) & " " & objExchanger.Name)
            Next
            NewDivisionList = newExchangerList

        End Sub


#End Region

#Region "Action"
        ''' <summary>
        ''' Subscribes to the model and controller events that drive every refresh. These delegates
        ''' keep the control reachable from the model and controller, so RemoveEventHandlers must be
        ''' called with the same handlers to detach it.
        ''' </summary>
        Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
            AddHandler CType(mobjModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
            AddHandler mobjController.GeneralInformationChanged, AddressOf OnGeneralInformationChanged
            AddHandler mobjController.UnitManager.UnitManagerChanged, AddressOf OnUnitManagerChanged
            AddHandler mobjController.UtilityModelChanged, AddressOf OnAllExchangersChanged
        End Sub

        Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
            RemoveHandler CType(mobjModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
            RemoveHandler mobjController.GeneralInformationChanged, AddressOf OnGeneralInformationChanged
            RemoveHandler mobjController.UnitManager.UnitManagerChanged, AddressOf OnUnitManagerChanged
            RemoveHandler mobjController.UtilityModelChanged, AddressOf OnAllExchangersChanged
        End Sub

        Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm

        End Sub

        ''' <summary>
        ''' Swaps the exchanger in one slot of the chain. The result is False only when the user
        ''' declines to take an exchanger in use elsewhere, or when both arguments are equal,
        ''' because Exit Function leaves the default False. The caller then reselects the original
        ''' exchanger.
        ''' </summary>
        Private Function ReplaceExchangerBy(ByVal actualExchanger As AHRExchanger, ByVal newExchanger As AHRExchanger) As Boolean
            If actualExchanger.Equals(newExchanger) Then Exit Function
            ' An exchanger not available for preheating belongs to another stream. The user must
            ' confirm its removal from that stream, through the controller and using IsProposed,
            ' before it is placed here.
            If newExchanger.IsAvailableForPreheating = True Then
                Stream.Exchangers.ReplaceBy(actualExchanger, newExchanger)
            Else
                Dim strOtherStreamName As String
                strOtherStreamName = GetExchangerStreamName(TryCast(newExchanger, EquipmentExchanger))
                Dim res As MessageBoxResult
                res = MessageBox.Show(String.Format(ResourcesUtil.GetString(STR_EQUIPMENT_ALREADY_USED_MESSAGE), strOtherStreamName), ResourcesUtil.GetString(STR_EQUIPMENT_ALREADY_USED), MessageBoxButton.YesNo, MessageBoxImage.Exclamation, MessageBoxResult.No)
                If res = MessageBoxResult.Yes Then
                    mobjController.RemoveDivisionFrom(newExchanger.Name, GetExchangerStreamName(DirectCast(newExchanger, EquipmentExchanger)), IsProposed)
                    Stream.Exchangers.ReplaceBy(actualExchanger, newExchanger)
                Else
                    Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Labels inside item templates are not set here. OnControlLoaded sets them as each item
        ''' panel loads.
        ''' </summary>
        Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
            Me.lbInitialTemperature.Content = "(" & ResourcesUtil.GetString(STR_INITIAL_TEMPERATURE, LanguageSelection.CurrentLanguage) & ")"
            Me.lbAddExchanger.Text = ResourcesUtil.GetString(STR_ADD_EXCHANGER)
            Me.lbAdd.Content = ResourcesUtil.GetString(STR_ADD)
            Me.lbLMTD.Text = ResourcesUtil.GetString(STR_LMTD) & ":"
            Me.lbDuty.Text = ResourcesUtil.GetString(STR_DUTY) & ":"
            Me.cbUseBaseCaseExchanger.Content = ResourcesUtil.GetString(STR_USE_BASE_CASE_EXCHANGER)
        End Sub

        ''' <summary>
        ''' Swaps the edited stream clone. The PropertyChanged handler is detached from the old
        ''' clone before it is dropped, so only the current clone can push updates to the
        ''' controller. Passing Nothing leaves Stream empty.
        ''' </summary>
        Public Sub UpdateStream(ByVal newStream As HeatRecoveryStream)
            If Stream IsNot Nothing Then
                RemoveHandler Stream.PropertyChanged, AddressOf OnStreamPropertyChanged
                Stream = Nothing
            End If

            If Not newStream Is Nothing Then
                'new Stream created are based on a clone on current stream to ensure that a parent child relationship exist
                Stream = DirectCast(newStream.Clone(), HeatRecoveryStream)
                ' Remembers the name so that OnModelChanged can find this stream again after the
                ' model replaces its equipment.
                mstrStreamName = Stream.Name
                AddHandler Stream.PropertyChanged, AddressOf OnStreamPropertyChanged
            End If
        End Sub


#End Region

#Region "Event Handling"
        ''' <summary>
        ''' Opens the add-exchanger popup under the clicked button, with both combo boxes reset to
        ''' their first item.
        ''' </summary>
        Protected Sub OnAddExchangerClick(ByVal sender As Object, ByVal e As RoutedEventArgs)

            Me.cboAddNewDivision.SelectedIndex = 0
            Me.cboAvailablePositions.SelectedIndex = 0
            Me.PopupAddExchanger.PlacementTarget = sender
            Me.PopupAddExchanger.Placement = Primitives.PlacementMode.Bottom
            Me.PopupAddExchanger.PopupAnimation = Primitives.PopupAnimation.Scroll
            ' The position combo box is hidden when there is at most one place to insert. Examples
            ' are a non-feedwater stream with no exchangers, where only the beginning entry
            ' exists, and a feedwater stream with a single exchanger.
            If Me.NewDivisionList.Count <= 1 Then
                Me.cboAvailablePositions.Visibility = Windows.Visibility.Collapsed
            Else
                Me.cboAvailablePositions.Visibility = Windows.Visibility.Visible
            End If
            Me.PopupAddExchanger.IsOpen = True
        End Sub

        ''' <summary>
        ''' Inserts the chosen exchanger at the chosen position. With no position selected, the key
        ''' stays Nothing.
        ''' </summary>
        Protected Sub OnAddExchangerItemClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim newExchanger As AHRExchanger
            Dim selectedPosition As KeyValuePair(Of Object, String) = If(Me.cboAvailablePositions.SelectedItem IsNot Nothing, CType(Me.cboAvailablePositions.SelectedItem, KeyValuePair(Of Object, String)), New KeyValuePair(Of Object, String))
            If TypeOf Me.cboAddNewDivision.SelectedItem Is AHRExchanger Then
                newExchanger = CType(Me.cboAddNewDivision.SelectedItem, AHRExchanger)
                ' A selected exchanger gets clones of the stream's flow rate and initial and final
                ' temperatures, so later edits to it do not change the stream's own values.
                newExchanger.ColdSide.FlowRate = DirectCast(Stream.FlowRate.Clone(), Units.MassFlow)
                newExchanger.ColdSide.MinInitialTemperature = DirectCast(Stream.InitialTemperature.Clone(), Units.Temperature)
                newExchanger.ColdSide.MaxFinalTemperature = DirectCast(Stream.FinalTemperature.Clone(), Units.Temperature)
                If Not newExchanger.IsAvailableForPreheating() Then
                    Dim strOtherStreamName As String
                    strOtherStreamName = GetExchangerStreamName(DirectCast(newExchanger, EquipmentExchanger))
                    Dim res As MessageBoxResult
                    res = MessageBox.Show(String.Format(ResourcesUtil.GetString(STR_EQUIPMENT_ALREADY_USED_MESSAGE), strOtherStreamName), ResourcesUtil.GetString(STR_EQUIPMENT_ALREADY_USED), MessageBoxButton.YesNo, MessageBoxImage.Exclamation, MessageBoxResult.No)
                    ' Taking an exchanger from another stream requires both the user's Yes and a
                    ' selected position. Otherwise the popup closes and nothing is added or
                    ' removed.
                    If res = MessageBoxResult.Yes AndAlso selectedPosition.Key IsNot Nothing Then
                        mobjController.RemoveDivisionFrom(newExchanger.Name, strOtherStreamName, IsProposed)
                    Else
                        Me.PopupAddExchanger.IsOpen = False
                        Exit Sub
                    End If
                End If
            Else
                ' Any selection that is not an AHRExchanger creates a new hot utility exchanger
                ' from the stream's final temperature and flow rate.
                newExchanger = New HotUtilityExchanger(DirectCast(Stream.FinalTemperature.Clone(), Units.Temperature), DirectCast(Stream.FlowRate.Clone(), Units.MassFlow), Stream.InitialTemperature, Stream.FinalTemperature, Nothing)
            End If


            ' When inserting after an exchanger, the new exchanger starts at that exchanger's
            ' cold-side final temperature. If that exchanger is no longer in the chain, for
            ' example after a model reload replaced the clone, the new one is appended at the end.
            If Not selectedPosition.Key Is Nothing AndAlso TypeOf selectedPosition.Key Is AHRExchanger Then
                Dim objExchanger As AHRExchanger = CType(selectedPosition.Key, AHRExchanger)
                Dim objExchangerNode As GalviNor.Util.Collections.LinkedListNode(Of AHRExchanger) = Stream.Exchangers.Find(objExchanger)
                newExchanger.ColdSide.FinalTemperature = DirectCast(CType(selectedPosition.Key, AHRExchanger).ColdSide.FinalTemperature.Clone(), Units.Temperature)
                If objExchangerNode Is Nothing Then
                    Stream.Exchangers.AddLast(newExchanger)
                Else
                    Stream.Exchangers.AddAfter(objExchangerNode, newExchanger)
                End If

            ElseIf Not selectedPosition.Key Is Nothing AndAlso selectedPosition.Key.ToString.Equals(ResourcesUtil.GetString(STR_AT_THE_BEGINNING, LanguageSelection.CurrentLanguage)) Then
                newExchanger.ColdSide.FinalTemperature = DirectCast(Stream.InitialTemperature.Clone(), Units.Temperature)
                Stream.Exchangers.AddFirst(newExchanger)
            End If
            Me.PopupAddExchanger.IsOpen = False
        End Sub

        ''' <summary>
        ''' Raised by the controller's UtilityModelChanged so that the exchanger choices follow
        ''' utility changes.
        ''' </summary>
        Protected Sub OnAllExchangersChanged()
            RefreshAllExchangers()
        End Sub

        Protected Sub OnCloseExchangerDetailsClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            PopupExchangerDetail.IsOpen = False
        End Sub

        ''' <summary>
        ''' Runs for each item panel of the exchanger template and localizes its labels and
        ''' tooltips. Each FindName lookup is checked first, so templates without a given element
        ''' are skipped.
        ''' </summary>
        Protected Sub OnControlLoaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim pnlItem As Panel
            pnlItem = TryCast(sender, Panel)

            If pnlItem Is Nothing Then Exit Sub

            If Not pnlItem.FindName("lbFinalTemperature") Is Nothing Then CType(pnlItem.FindName("lbFinalTemperature"), Label).Content = "(" & ResourcesUtil.GetString(STR_FINAL_TEMPERATURE, LanguageSelection.CurrentLanguage) & ")"
            If Not pnlItem.FindName("cmdDelete") Is Nothing Then CType(pnlItem.FindName("cmdDelete"), Button).ToolTip = ResourcesUtil.GetString(STR_DELETE, LanguageSelection.CurrentLanguage)
            If Not pnlItem.FindName("cmdShowInformation") Is Nothing Then CType(pnlItem.FindName("cmdShowInformation"), Button).ToolTip = ResourcesUtil.GetString(STR_EXCHANGER_INFORMATION, LanguageSelection.CurrentLanguage)
            If Not pnlItem.FindName("cmdShowExchanger") Is Nothing Then CType(pnlItem.FindName("cmdShowExchanger"), Button).ToolTip = ResourcesUtil.GetString(STR_SHOW_EXCHANGER, LanguageSelection.CurrentLanguage)
            If Not pnlItem.FindName("cmdMoveBack") Is Nothing Then CType(pnlItem.FindName("cmdMoveBack"), CustomControl.Wpf.ArrowButton).ToolTip = ResourcesUtil.GetString(STR_MOVE_BACK, LanguageSelection.CurrentLanguage)
            If Not pnlItem.FindName("cmdMoveAfter") Is Nothing Then CType(pnlItem.FindName("cmdMoveAfter"), CustomControl.Wpf.ArrowButton).ToolTip = ResourcesUtil.GetString(STR_MOVE_AFTER, LanguageSelection.CurrentLanguage)
            If Not pnlItem.FindName("lbThisEquipementIsAlreadyUseToPreheat") Is Nothing Then CType(pnlItem.FindName("lbThisEquipementIsAlreadyUseToPreheat"), Label).ToolTip = ResourcesUtil.GetString(STR_THIS_EQUIPMENT_IS_ALREADY_USE_TO_PREHEAT, LanguageSelection.CurrentLanguage)
            If Not pnlItem.FindName("lbToMake") Is Nothing Then CType(pnlItem.FindName("lbToMake"), Label).ToolTip = ResourcesUtil.GetString(STR_TO_MAKE, LanguageSelection.CurrentLanguage)
            If Not pnlItem.FindName("lbAvailableYouNeedToRemoveItFromPreheatingSequence") Is Nothing Then CType(pnlItem.FindName("lbAvailableYouNeedToRemoveItFromPreheatingSequence"), Label).ToolTip = ResourcesUtil.GetString(STR_AVAILABLE_YOU_NEED_TO_REMOVE_IT_FROM_PREHEATING_SEQUENCE, LanguageSelection.CurrentLanguage)

        End Sub


        ''' <summary>
        ''' The button's Tag carries the exchanger itself. After the move it is reselected so the
        ''' list selection follows it to its new place.
        ''' </summary>
        Protected Sub OnDownOneLevelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim btnItem As CustomControl.Wpf.ArrowButton = TryCast(sender, CustomControl.Wpf.ArrowButton)
            If btnItem Is Nothing Then Exit Sub
            Stream.Exchangers.DownOneLevel(btnItem.Tag)
            Me.lstExchangers.SelectedItem = btnItem.Tag
        End Sub

        ''' <summary>
        ''' Each per-slot combo box holds the exchanger currently in that slot in its Tag. If the
        ''' replacement is refused, the selection is set back to that exchanger. This raises the
        ''' event again with selected and actual equal, and ReplaceExchangerBy returns at once
        ''' without prompting.
        ''' </summary>
        Protected Sub OnExchangerComboBoxSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
            Dim cboComparator As ComboBox = TryCast(sender, ComboBox)
            If TypeOf cboComparator.SelectedItem Is AHRExchanger Then
                If TypeOf cboComparator.Tag Is AHRExchanger Then

                    Dim selectedExchenger, actualExchanger As AHRExchanger
                    selectedExchenger = TryCast(cboComparator.SelectedItem, AHRExchanger)
                    actualExchanger = TryCast(cboComparator.Tag, AHRExchanger)
                    If Not ReplaceExchangerBy(actualExchanger, selectedExchenger) Then cboComparator.SelectedItem = actualExchanger
                End If
            End If
        End Sub

        ''' <summary>
        ''' Selects the exchanger from the button's Tag and opens the detail popup centred on
        ''' GridDivisions. The popup grows from 150 by 50 to the grid's current size in 0.5 s and
        ''' fades in over 5 s.
        ''' </summary>
        Protected Sub OnExchangerDetailsClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim objButton As Button = DirectCast(sender, Button)
            lstExchangers.SelectedItem = DirectCast(objButton.Tag, AHRExchanger)

            PopupExchangerDetail.Width = 150
            PopupExchangerDetail.Height = 50
            PopupExchangerDetail.Opacity = 0

            Dim ft As Double = 0.5
            Dim w As New System.Windows.Media.Animation.DoubleAnimation()
            w.To = GridDivisions.ActualWidth
            w.Duration = TimeSpan.FromSeconds(ft)
            Dim h As New System.Windows.Media.Animation.DoubleAnimation()
            h.To = GridDivisions.ActualHeight
            h.Duration = TimeSpan.FromSeconds(ft)
            Dim o As New System.Windows.Media.Animation.DoubleAnimation()
            o.From = 0
            o.To = 1
            o.Duration = TimeSpan.FromSeconds(5)

            PopupExchangerDetail.BeginAnimation(FrameworkElement.OpacityProperty, o)
            PopupExchangerDetail.BeginAnimation(FrameworkElement.WidthProperty, w)
            PopupExchangerDetail.BeginAnimation(FrameworkElement.HeightProperty, h)
            PopupExchangerDetail.PlacementTarget = GridDivisions
            PopupExchangerDetail.Placement = Primitives.PlacementMode.Center
            PopupExchangerDetail.PopupAnimation = Primitives.PopupAnimation.None
            PopupExchangerDetail.IsOpen = True
            PopupExchangerDetail.Tag = System.DateTime.Now.ToString(System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Refreshes the fuel list when the controller reports a change in general information.
        ''' </summary>
        Protected Sub OnGeneralInformationChanged()
            PopulateFuelTypeList()
        End Sub

        Protected Sub OnHotUtilityClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Me.PopupHotUtility.PlacementTarget = sender
            Me.PopupHotUtility.Placement = Primitives.PlacementMode.Bottom
            Me.PopupHotUtility.PopupAnimation = Primitives.PopupAnimation.Scroll
            Me.PopupHotUtility.IsOpen = True
        End Sub


        ''' <summary>
        ''' Replaces the clone with a new clone of the stream found by name in the model, then
        ''' rebuilds the insertion positions, because the exchanger objects may have changed. The
        ''' old clone's handler is removed in UpdateStream.
        ''' </summary>
        Protected Sub OnModelChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Call UpdateStream(DirectCast(mobjModel.Equipments.Find(mstrStreamName), HeatRecoveryStream))
            RefreshAddNewExchangerList()
        End Sub

        ''' <summary>
        ''' Passing Nothing to BeginAnimation removes the running animations. Width, height and
        ''' opacity then fall back to the local values that OnExchangerDetailsClick sets before the
        ''' next opening.
        ''' </summary>
        Protected Sub OnPopupExchangerDetailClosed(ByVal sender As System.Object, ByVal e As System.EventArgs)
            PopupExchangerDetail.BeginAnimation(FrameworkElement.WidthProperty, Nothing)
            PopupExchangerDetail.BeginAnimation(FrameworkElement.HeightProperty, Nothing)
            PopupExchangerDetail.BeginAnimation(FrameworkElement.OpacityProperty, Nothing)
        End Sub

        ''' <summary>
        ''' The delete button's Tag holds the exchanger's GUID. Only the first match is removed, and
        ''' the loop stops right after because the removal shrinks the collection it is indexing.
        ''' </summary>
        Protected Sub OnRemoveExchangerClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim cmd As Button = TryCast(sender, Button)

            If cmd Is Nothing Then Exit Sub
            If cmd.Tag Is Nothing Then Exit Sub

            For intIdx As Integer = 0 To Stream.Exchangers.Count - 1
                If Stream.Exchangers(intIdx).GUID.Equals(cmd.Tag) Then
                    Stream.Exchangers.Remove(Stream.Exchangers(intIdx))
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Only a String Tag is taken as the equipment name. Any other Tag is ignored.
        ''' </summary>
        Protected Sub OnShowExchangerClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim cmd As Button = TryCast(sender, Button)
            Dim strName As String

            If cmd Is Nothing Then Exit Sub
            strName = TryCast(cmd.Tag, String)

            If strName Is Nothing Then Exit Sub

            mobjController.ShowHeatRecoveryEquipment(strName)
        End Sub

        ''' <summary>
        ''' The Tag is converted to text and passed to the controller as the name of the equipment
        ''' to show.
        ''' </summary>
        Protected Sub OnShowInputStreamClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim cmd As Button = TryCast(sender, Button)

            If cmd Is Nothing Then Exit Sub
            If cmd.Tag Is Nothing Then Exit Sub
            mobjController.ShowEquipment(cmd.Tag.ToString())
        End Sub

        ''' <summary>
        ''' Every change on the edited clone is written back to the model through the controller and
        ''' rebuilds the positions list. If the model then raises EquipmentUpdated, OnModelChanged
        ''' swaps in a fresh clone. Changes made during a unit switch are not written back.
        ''' </summary>
        Protected Sub OnStreamPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            If mboolUnitChanging Then Exit Sub
            mobjController.UpdateEquipment(Stream, mobjModel, True)
            RefreshAddNewExchangerList()
        End Sub

        ''' <summary>
        ''' Handles a change of the inlet temperature unit. It is skipped while loading, without a
        ''' stream or controller, and on reentry.
        ''' </summary>
        Protected Sub OnTinUnitChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)
            If Stream Is Nothing Then Exit Sub
            If mboolIsLoading Then Exit Sub
            If mobjController Is Nothing Then Exit Sub
            If mboolUnitChanging Then Exit Sub

            ' Set before the stream is touched, so that reassigning InitialTemperature below
            ' neither re-enters this handler nor reaches the controller through
            ' OnStreamPropertyChanged.
            mboolUnitChanging = True

            ' set the value with the right unit
            Dim binding As BindingExpression = cboTinUnit.GetBindingExpression(Primitives.Selector.SelectedItemProperty)
            ' The selected unit is pushed to the binding source first, then the text box is
            ' refreshed so the temperature is shown in the new unit.
            binding.UpdateSource()
            'Update the target
            Dim bindingTarget As BindingExpression = tbTin.GetBindingExpression(TextBox.TextProperty)

            bindingTarget.UpdateTarget()

            ' Reads back the unit now stored for field 2 and rebuilds InitialTemperature in that
            ' unit, keeping the same physical value expressed in the new unit.
            Dim objUnit As Units.AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, 2)
            Stream.InitialTemperature = New Units.Temperature(Stream.InitialTemperature.Value(objUnit), objUnit)

            mboolUnitChanging = False

        End Sub

        ''' <summary>
        ''' A unit change reloads the stream and positions the same way a model update does.
        ''' </summary>
        Protected Sub OnUnitManagerChanged()
            OnModelChanged(Nothing, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Same as OnDownOneLevelClick in the opposite direction. The Tag holds the exchanger,
        ''' which stays selected after the move.
        ''' </summary>
        Protected Sub OnUpOneLevelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim btnItem As CustomControl.Wpf.ArrowButton = TryCast(sender, CustomControl.Wpf.ArrowButton)
            If btnItem Is Nothing Then Exit Sub
            Stream.Exchangers.UpOneLevel(btnItem.Tag)
            Me.lstExchangers.SelectedItem = btnItem.Tag
        End Sub

#End Region 'end event


    End Class
End Namespace
