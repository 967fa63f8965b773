' Provides the modal editor page for one utility heater or cooler that sits on a process stream in
' a design network. ShowDialog looks up the exchanger, builds the page inside a NavigationWindow,
' blocks until the window closes, and then returns the page's calculator. The constructor gets
' that calculator from the network and works out whether the process stream's group is hot. That
' answer drives the grid layout and the choice of utility streams offered in the combo box. The
' constructor also resolves the neighbouring units, their calculators and any existing temperature
' binders. The state lives in dependency properties, and DataContext points at the page itself so
' the XAML can bind to them, while the event handlers edit the calculator and the network in
' place.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Navigation
Imports System.Windows.Shapes
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Editor
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.ErrorViews
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.PinchII.UtilityExchangerEditor

    ''' <summary>
    ''' Implements INetworkView so its subscriptions to the calculator and the network can be added
    ''' and removed as a pair; the constructor is private, so pages are only built through
    ''' ShowDialog.
    ''' </summary>
    Public Class UtilityExchangerEditor
        Inherits System.Windows.Navigation.PageFunction(Of ANetwork)
        Implements INetworkView

#Region "Constants"

        ''' <summary>
        ''' Grid rows for the two stream sides. InitializeControlsGridPosition puts the process
        ''' stream on HotSideRowIndex when it is hot and on ColdSideRowIndex otherwise; the utility
        ''' stream goes on the other row. For example, a hot process puts its Tin/Tout panels on row
        ''' 1 and the utility Tin on row 3.
        ''' </summary>
        Private Const ColdSideRowIndex As Integer = 3
        Private Const HotSideRowIndex As Integer = 1

        ''' <summary>
        ''' Resource id for the display name given to the placeholder utility stream created in the
        ''' constructor.
        ''' </summary>
        Private Const STR_NEW = 902
        Private Const STR_EDITOR_COOLER = 13121 'Refroidisseur utilitaire/Utility Cooler
        Private Const STR_EDITOR_HEATER = 13111 ' Réchauffeur utilitaire/Utility Heater
        Private Const STR_COOLER = 13120 'Refroidisseur utilitaire/Utility Cooler
        Private Const STR_HEATER = 13110 ' Réchauffeur utilitaire/Utility Heater

#End Region

#Region "Fields"

        ''' <summary>
        ''' Becomes True after the first Dispose(Boolean) call, so later calls, such as Close
        ''' followed by ShowDialog's own Dispose, skip the cleanup.
        ''' </summary>
        Private _DisposedValue As Boolean

        ''' <summary>
        ''' True only when the process stream's group is found and marked Hot; cold, undefined or
        ''' missing groups leave it False. It selects the mirrored layout and decides whether cold
        ''' or hot utility streams are listed.
        ''' </summary>
        Private _IsHotProcessStream As Boolean = False

        ''' <summary>
        ''' Unit after the Utility Exchanger
        ''' </summary>
        Private _NextUnit As IUnit

        ''' <summary>
        ''' Default Utility Stream. All unassigned Utility Exchangers use this Utility Stream
        ''' </summary>
        ''' <remarks>
        ''' This instance is different than a regular Utility Stream because no changes will be saved to the Network 
        ''' if the user doesn't enter a value for this Utility Stream
        ''' AS SOON AS THE USER SELECTS ANOTHER UTILITY STREAM ON THE GUI, the information related to this Utility Stream is lost!!
        ''' Hence, do not use this instance for anything other than the special case it is here for.
        ''' </remarks>
        Private _NewUtilityStream As UtilityStream

        ''' <summary>
        ''' Unit located before the Utility Exchanger
        ''' </summary>
        Private _PreviousUnit As IUnit
#End Region

#Region "Properties"

        ''' <summary>
        ''' Registered as a dependency property so XAML bindings through DataContext can react to
        ''' it; ShowDialog sets it to isReadOnly Or network.IsLocked.
        ''' </summary>
        Private Shared ReadOnly IsReadOnlyProperty As DependencyProperty = _
            DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(UtilityExchangerEditor))
        Public Property IsReadOnly As Boolean
            Get
                Return GetValue(IsReadOnlyProperty)
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property


        ''' <summary>
        ''' Used to handle the UnknownValues at the unit before the Current unit
        ''' </summary>
        Private Shared ReadOnly PreviousUnknownCalculatorProperty As DependencyProperty = _
            DependencyProperty.Register("PreviousUnknownCalculator", GetType(UnitUnknownCalculator), GetType(UtilityExchangerEditor))
        ''' <summary>
        ''' Stays Nothing when there is no previous unit or when the previous unit is an
        ''' EnvironmentConnector, because the constructor only assigns it when a real neighbour
        ''' exists.
        ''' </summary>
        Private Property PreviousUnknownCalculator As UnitUnknownCalculator
            Get
                Return GetValue(PreviousUnknownCalculatorProperty)
            End Get
            Set(ByVal value As UnitUnknownCalculator)
                SetValue(PreviousUnknownCalculatorProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Used to handle the UnknownValues at the unit after the Current unit
        ''' </summary>
        Private Shared ReadOnly NextUnknownCalculatorProperty As DependencyProperty = _
            DependencyProperty.Register("NextUnknownCalculator", GetType(UnitUnknownCalculator), GetType(UtilityExchangerEditor))
        ''' <summary>
        ''' Stays Nothing when there is no next unit or when the next unit is an environment, for
        ''' the same reason as the previous-unit calculator.
        ''' </summary>
        Private Property NextUnknownCalculator As UnitUnknownCalculator
            Get
                Return GetValue(NextUnknownCalculatorProperty)
            End Get
            Set(ByVal value As UnitUnknownCalculator)
                SetValue(NextUnknownCalculatorProperty, value)
            End Set
        End Property


        ''' <summary>
        ''' Used to handle the Temperatures binding situation between the Tin of the Utility Exchanger and the Tout of the preceding Unit
        ''' </summary>
        Private Shared ReadOnly TinTemperaturesBinderProperty As DependencyProperty = _
            DependencyProperty.Register("TinTemperaturesBinder", GetType(TemperaturesBinder), GetType(UtilityExchangerEditor))
        ''' <summary>
        ''' Looked up in the network by the constructor, created or removed by the Tin checkbox
        ''' handler, and set to Nothing on Dispose; clearing it only drops this page's reference and
        ''' does not remove it from the network.
        ''' </summary>
        Private Property TinTemperaturesBinder As TemperaturesBinder
            Get
                Return GetValue(TinTemperaturesBinderProperty)
            End Get
            Set(ByVal value As TemperaturesBinder)
                SetValue(TinTemperaturesBinderProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Used to handle the Temperatures binding situation between the Tout of the Utility Exchanger and the Tin of the subsequent Unit
        ''' </summary>
        Private Shared ReadOnly ToutTemperaturesBinderProperty As DependencyProperty = _
            DependencyProperty.Register("ToutTemperaturesBinder", GetType(TemperaturesBinder), GetType(UtilityExchangerEditor))
        ''' <summary>
        ''' Same lifecycle as the Tin binder, driven by the Tout checkbox instead.
        ''' </summary>
        Private Property ToutTemperaturesBinder As TemperaturesBinder
            Get
                Return GetValue(ToutTemperaturesBinderProperty)
            End Get
            Set(ByVal value As TemperaturesBinder)
                SetValue(ToutTemperaturesBinderProperty, value)
            End Set
        End Property


        ''' <summary>
        ''' Passed on to every UtilityStreamEditor dialog this page opens.
        ''' </summary>
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = _
            DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(UtilityExchangerEditor))
        Private Property UnitManager As PinchIIUnitManager
            Get
                Return GetValue(UnitManagerProperty)
            End Get
            Set(ByVal value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property


        ''' <summary>
        ''' The central object of the page. The unit, the process stream, the utility stream and the
        ''' network are all reached through it, and ShowDialog hands it back to the caller after the
        ''' window closes.
        ''' </summary>
        Private Shared ReadOnly UnknownCalculatorProperty As DependencyProperty = _
            DependencyProperty.Register("UnknownCalculator", GetType(UtilityExchangerEditorCalculator), GetType(UtilityExchangerEditor))
        ''' <summary>
        ''' Gets or Sets the UnknownValues of the utility exchanger in this editor.
        ''' </summary>
        Private Property UnknownCalculator As UtilityExchangerEditorCalculator
            Get
                Return GetValue(UnknownCalculatorProperty)
            End Get
            Set(ByVal value As UtilityExchangerEditorCalculator)
                SetValue(UnknownCalculatorProperty, value)
            End Set
        End Property


        ''' <summary>
        ''' Used to indicate when the UnknownCalculator changed when a handler watches this property
        ''' </summary>
        ''' <remarks>
        ''' It is used to update the ToutBind option of the preceeding unit when the unknown calculator of this editor is changed.
        ''' </remarks>
        Private Shared ReadOnly UnknownCalculatorHashCodeProperty As DependencyProperty = _
            DependencyProperty.Register("UnknownCalculatorHashCode", GetType(Integer), GetType(UtilityExchangerEditor))
        ''' <summary>
        ''' Reassigned on every PropertyChanged of the calculator; since WPF only notifies
        ''' dependency-property watchers when the stored value actually differs, watchers see a
        ''' change only when the hash code differs from the one stored.
        ''' </summary>
        Private Property UnknownCalculatorHashCode As Integer
            Get
                Return GetValue(UnknownCalculatorHashCodeProperty)
            End Get
            Set(ByVal value As Integer)
                SetValue(UnknownCalculatorHashCodeProperty, value)
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' The order matters: InitializeComponent must run first because later steps touch named
        ''' controls, UnknownCalculator must be set before AddEventHandlers subscribes to it, and
        ''' _IsHotProcessStream must be known before the layout and the combo box are built. The
        ''' DirectCast throws if the calculator found for the id is not a
        ''' UtilityExchangerEditorCalculator.
        ''' </summary>
        Private Sub New(ByVal utilityExchangerId As Guid, ByVal network As ADesignNetwork, ByVal unitManager As PinchIIUnitManager)

            ' Cet appel est requis par le concepteur.
            Me.InitializeComponent()

            If network Is Nothing Then Throw New ArgumentNullException("You have to specify a value for the network argument")

            ' Stored early so that any stream editor opened later from this page gets the same
            ' unit manager.
            Me.UnitManager = unitManager

            ' Add any initialization after the InitializeComponent() call.
            Me.UnknownCalculator = DirectCast(network.FindUnknownsCalculatorByIUnitId(utilityExchangerId), UtilityExchangerEditorCalculator)
            ' Later code reaches the network only through the calculator (combo lists, binders,
            ' neighbour lookups), so the calculator must carry the network passed in here.
            Me.UnknownCalculator.Network = network

            ' This Utility Stream is used for new Utility Exchangers that have not been assigned to a Utility Stream yet
            Me._NewUtilityStream = New DummyUtilityStream With {.Name = ResourcesUtil.GetString(STR_NEW)} 'Nouveau

            ' Based on the Hot/Cold process stream
            Dim processGroup As StreamGroup = Nothing
            ' TryGetValue leaves processGroup as Nothing when the group id is not in NetworkItems;
            ' that case falls into the Else branch, the same as a Cold or Undefined group.
            network.NetworkItems.TryGetValue(Me.UnknownCalculator.ProcessStream.StreamGroupId, processGroup)
            If processGroup IsNot Nothing AndAlso _
                processGroup.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot Then
                Me._IsHotProcessStream = True
            Else
                Me._IsHotProcessStream = False
            End If

            ' Pointing DataContext at the page lets the XAML bind directly to the dependency
            ' properties declared above.
            Me.DataContext = Me

            ' AddEventHandlers removes before it adds, so calling it more than once never
            ' subscribes twice.
            Me.AddEventHandlers()

            Me.InitializeControlsGridPosition()

            'Populate the Utility Streams combo box
            Me.UpdateUtilityStreamsComboBox()

            '----------------------------------------------------------------------------------
            ' Add the validation error handler
            Dim unitType As String = ""
            ' Only a Cooler gets the cooler label; every other unit type is labelled as a heater
            ' in the error bar.
            If TypeOf Me.UnknownCalculator.Unit Is Cooler Then
                unitType = ResourcesUtil.GetString(STR_COOLER) 'Cooler
            Else
                unitType = ResourcesUtil.GetString(STR_HEATER) 'Heater
            End If
            ' The error bar receives the network's validation tool and this unit's id, so the
            ' errors it shows belong to this exchanger.
            Me.ErrorBarHoster.Children.Add(New ErrorBar(network.GridValidationTool, Me.UnknownCalculator.UnitId, unitType))
            '----------------------------------------------------------------------------------

            Dim thisUnitConnector As IStreamLabelConnector = TryCast(Me.UnknownCalculator.Unit, IStreamLabelConnector)
            '-------------------------------------------------------------
            ' Update the next/previous units and unknowns calculator
            Me._PreviousUnit = Me.UnknownCalculator.Network.GetPreviousIUnit(thisUnitConnector)
            ' Both neighbours are found by treating the unit as an IStreamLabelConnector in the
            ' network's stream order.
            Me._NextUnit = Me.UnknownCalculator.Network.GetNextIUnit(thisUnitConnector)

            ' Make it so that no unknown calculator are created for environments
            If TypeOf Me._NextUnit Is EnvironmentConnector Then
                Me._NextUnit = Nothing
            End If

            If TypeOf Me._PreviousUnit Is EnvironmentConnector Then
                Me._PreviousUnit = Nothing
            End If

            If Me._PreviousUnit IsNot Nothing Then
                ' Only runs for a real neighbour; otherwise PreviousUnknownCalculator keeps its
                ' default of Nothing.
                Me.PreviousUnknownCalculator = network.FindUnknownsCalculatorByIUnitId(Me._PreviousUnit.GUID)
            End If

            If Me._NextUnit IsNot Nothing Then
                ' Mirror of the previous-unit lookup for the unit after this exchanger.
                Me.NextUnknownCalculator = network.FindUnknownsCalculatorByIUnitId(Me._NextUnit.GUID)
            End If

            '-------------------------------------------------------------
            ' Use the temperatures binders to update the bound textboxes
            Dim TinBindToId As Guid = Guid.Empty
            ' With no previous unit, the search uses Guid.Empty as the first unit id. The pair
            ' order (previous, this) matches the order used when the Tin checkbox creates a
            ' binder.
            If Me._PreviousUnit IsNot Nothing Then TinBindToId = Me._PreviousUnit.GUID
            Me.TinTemperaturesBinder = Me.UnknownCalculator.Network.FindTemperaturesBinder(TinBindToId, _
                                                                                           Me.UnknownCalculator.UnitId, _
                                                                                           Me.UnknownCalculator.ProcessStream.StreamGroupId)
            ' Ticks the checkbox only when a binder already exists, so the box shows the state
            ' stored in the network.
            If Me.TinTemperaturesBinder IsNot Nothing Then Me.cbTinBind.IsChecked = True

            Dim ToutBindToId As Guid = Guid.Empty
            ' The Tout search uses the pair order (this, next), matching the order used by the
            ' Tout checkbox handler; Guid.Empty stands in when there is no next unit.
            If Me._NextUnit IsNot Nothing Then ToutBindToId = Me._NextUnit.GUID
            Me.ToutTemperaturesBinder = Me.UnknownCalculator.Network.FindTemperaturesBinder(Me.UnknownCalculator.UnitId, _
                                                                                            ToutBindToId, _
                                                                                            Me.UnknownCalculator.ProcessStream.StreamGroupId)
            If Me.ToutTemperaturesBinder IsNot Nothing Then Me.cbToutBind.IsChecked = True
        End Sub

        ''' <summary>
        ''' Hooks the calculator's PropertyChanged, which keeps UnknownCalculatorHashCode current,
        ''' and the network items CollectionChanged, which rebuilds the utility stream list. The
        ''' network subscription is skipped when the calculator has no network.
        ''' </summary>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            Me.RemoveEventHandlers()
            ' The rest of this sub must ALWAYS have the following line:
            If Me.UnknownCalculator IsNot Nothing Then
                AddHandler Me.UnknownCalculator.PropertyChanged, AddressOf Me.HandlePropertyChanged
                'The rest of this sub can be modified based on what is needed to be watched
                If Me.UnknownCalculator.Network IsNot Nothing Then
                    AddHandler Me.UnknownCalculator.Network.NetworkItems.CollectionChanged, AddressOf Me.HandleNetworkItemsCollectionChanged
                End If
            End If
        End Sub

        ''' <summary>
        ''' Shadows the page function's Return event; HandleOKClick raises it with the calculator's
        ''' network.
        ''' </summary>
        Public Shadows Event [Return](ByVal sender As Object, ByVal e As System.Windows.Navigation.ReturnEventArgs(Of ANetwork))

        ''' <summary>
        ''' Does nothing when the page is not hosted directly in a Window: in that case it neither
        ''' closes nor disposes, and disposal is left to ShowDialog.
        ''' </summary>
        Public Sub Close()
            Dim win As Window = TryCast(Me.Parent, Window)
            If win Is Nothing Then Return
            win.Close()
            Me.Dispose()
        End Sub

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Handlers are detached only on an explicit dispose, while the binder references are
            ' cleared in both paths; the flag is then set so repeat calls do nothing.
            If Not Me._DisposedValue Then
                If disposing Then
                    Me.RemoveEventHandlers()
                End If
                Me.TinTemperaturesBinder = Nothing
                Me.ToutTemperaturesBinder = Nothing
            End If
            Me._DisposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean) above.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Changes the control's Grid.Row() and Grid.Column() according to the order of the streams
        ''' </summary>
        Private Sub InitializeControlsGridPosition()

            ' Hot process layout: the process row is HotSideRowIndex, with Tin in column 1 and
            ' Tout in column 5, so the process reads left to right. The utility Tin sits in column
            ' 5 of the cold row, the bind checkboxes sit in row 0 above the process, the process
            ' name goes in row 0 and the utility name in row 4.
            If Me._IsHotProcessStream Then

                Grid.SetRow(Me.tbUtilityTin, ColdSideRowIndex)
                Grid.SetColumn(Me.tbUtilityTin, 5)
                Me.tbUtilityTin.TextAlignment = TextAlignment.Left
                Grid.SetRow(Me.ProcessToutPanel, HotSideRowIndex)
                Grid.SetColumn(Me.ProcessToutPanel, 5)
                Grid.SetRow(Me.ProcessTinPanel, HotSideRowIndex)
                Grid.SetColumn(Me.ProcessTinPanel, 1)
                Grid.SetRow(Me.tbProcessToutBound, HotSideRowIndex)
                Grid.SetColumn(Me.tbProcessToutBound, 7)
                Grid.SetRow(Me.tbProcessTinBound, HotSideRowIndex)
                Grid.SetColumn(Me.tbProcessTinBound, 0)
                ' The checkboxes go in the row just above the process row, aligned with the column
                ' of the temperature they bind.
                Grid.SetRow(Me.cbToutBind, 0)
                Grid.SetColumn(Me.cbToutBind, 5)
                Grid.SetRow(Me.cbTinBind, 0)
                Grid.SetColumn(Me.cbTinBind, 0)
                Me.tbProcessToutBound.HorizontalAlignment = System.Windows.HorizontalAlignment.Right
                Me.tbProcessTinBound.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
                Grid.SetRow(Me.ProcessNamePanel, 0)
                Grid.SetColumn(Me.ProcessNamePanel, 2)
                Grid.SetColumnSpan(Me.ProcessNamePanel, 4)
                Me.ProcessNamePanel.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
                ' SetForeground as an attached property is inherited by the text inside the panel,
                ' so the process name takes the colour of the hot arrow; the utility name below
                ' takes the cold arrow's colour.
                TextBlock.SetForeground(Me.ProcessNamePanel, Me.HotArrowHeader.Fill)
                Grid.SetRow(Me.UtilityNamePanel, 4)
                Grid.SetColumn(Me.UtilityNamePanel, 2)
                Grid.SetColumnSpan(Me.UtilityNamePanel, 3)
                Me.UtilityNamePanel.HorizontalAlignment = HorizontalAlignment.Right
                TextBlock.SetForeground(Me.UtilityNamePanel, Me.ColdArrowHeader.Fill)

            Else

                ' Cold process layout, the mirror image: the process row is ColdSideRowIndex, with
                ' Tin in column 5 and Tout in column 1, so it reads right to left. The utility Tin
                ' moves to column 1 of row 1, the checkboxes go to row 2, and the names swap rows
                ' and colours.
                Grid.SetRow(Me.tbUtilityTin, 1)
                Grid.SetColumn(Me.tbUtilityTin, 1)
                Me.tbUtilityTin.TextAlignment = TextAlignment.Right
                Grid.SetRow(Me.ProcessToutPanel, ColdSideRowIndex)
                Grid.SetColumn(Me.ProcessToutPanel, 1)
                Grid.SetRow(Me.ProcessTinPanel, ColdSideRowIndex)
                Grid.SetColumn(Me.ProcessTinPanel, 5)
                Grid.SetRow(Me.tbProcessToutBound, ColdSideRowIndex)
                Grid.SetColumn(Me.tbProcessToutBound, 0)
                Grid.SetRow(Me.tbProcessTinBound, ColdSideRowIndex)
                Grid.SetColumn(Me.tbProcessTinBound, 6)
                ' Row 2 is the row directly above the cold process row, so the checkboxes keep the
                ' same position relative to the process as in the hot layout.
                Grid.SetRow(Me.cbToutBind, 2)
                Grid.SetColumn(Me.cbToutBind, 0)
                Grid.SetRow(Me.cbTinBind, 2)
                Grid.SetColumn(Me.cbTinBind, 5)
                Me.tbProcessToutBound.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
                Me.tbProcessTinBound.HorizontalAlignment = System.Windows.HorizontalAlignment.Right
                Grid.SetRow(Me.ProcessNamePanel, 4)
                Grid.SetColumn(Me.ProcessNamePanel, 2)
                Grid.SetColumnSpan(Me.ProcessNamePanel, 3)
                Me.ProcessNamePanel.HorizontalAlignment = System.Windows.HorizontalAlignment.Right
                TextBlock.SetForeground(Me.ProcessNamePanel, Me.ColdArrowHeader.Fill)
                Grid.SetRow(Me.UtilityNamePanel, 0)
                Grid.SetColumn(Me.UtilityNamePanel, 2)
                Grid.SetColumnSpan(Me.UtilityNamePanel, 4)
                Me.UtilityNamePanel.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
                TextBlock.SetForeground(Me.UtilityNamePanel, Me.HotArrowHeader.Fill)

            End If
        End Sub

        ''' <summary>
        ''' Mirror of AddEventHandlers; removing a delegate that is not subscribed has no effect, so
        ''' this can run before anything was added.
        ''' </summary>
        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            ' The rest of this sub must ALWAYS have the following line:
            If Me.UnknownCalculator IsNot Nothing Then
                RemoveHandler Me.UnknownCalculator.PropertyChanged, AddressOf Me.HandlePropertyChanged
                'The rest of this sub can be modified based on what is needed to be watched
                If Me.UnknownCalculator.Network IsNot Nothing Then
                    RemoveHandler Me.UnknownCalculator.Network.NetworkItems.CollectionChanged, AddressOf Me.HandleNetworkItemsCollectionChanged
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns Nothing when the id does not give a UtilityExchangerConnector. The network must
        ''' be an ADesignNetwork, or the DirectCast throws. Read-only applies when either flag is
        ''' set; for example, isReadOnly False with a locked network gives True.
        ''' </summary>
        Public Shared Function ShowDialog(ByVal unitId As Guid, ByVal network As ANetwork, ByVal unitManager As PinchIIUnitManager, ByVal isReadOnly As Boolean) As UtilityExchangerEditorCalculator
            'Here verify if the Unit is a utility exchanger connector
            'and proceed only if it is the case!
            Dim exchangerConnector As UtilityExchangerConnector = Nothing
            network.NetworkItems.TryGetValue(unitId, exchangerConnector)
            If exchangerConnector Is Nothing Then Return Nothing

            Dim navWindow As New NavigationWindow
            Dim UtilityExchangerEditor As UtilityExchangerEditor = New UtilityExchangerEditor(unitId, DirectCast(network, ADesignNetwork), unitManager) With {.IsReadOnly = isReadOnly Or network.IsLocked}

            ' The window title depends on the connector type: a Cooler gets the cooler editor
            ' title and anything else gets the heater title.
            If TypeOf exchangerConnector Is Cooler Then
                navWindow.Title = ResourcesUtil.GetString(STR_EDITOR_COOLER)
            Else
                navWindow.Title = ResourcesUtil.GetString(STR_EDITOR_HEATER)
            End If

            navWindow.Content = UtilityExchangerEditor
            navWindow.ShowsNavigationUI = False
            ' The starting size is also used as the minimum size, so the window can grow but never
            ' shrink below 875 by 515.
            navWindow.Width = 875
            navWindow.Height = 515
            navWindow.MinWidth = navWindow.Width
            navWindow.MinHeight = navWindow.Height

            ' Blocks until the window closes. The calculator is read before the page is disposed
            ' and is returned however the window was closed, so the return value alone does not
            ' show whether OK was pressed.
            navWindow.ShowDialog()
            Dim uec As UtilityExchangerEditorCalculator = UtilityExchangerEditor.UnknownCalculator
            UtilityExchangerEditor.Dispose()
            UtilityExchangerEditor = Nothing
            Return uec
        End Function

        ''' <summary>
        ''' Builds a fresh list each time and replaces ItemsSource. The placeholder always comes
        ''' first, followed by utilities on the opposite side of the process: a hot process is
        ''' offered cold utility streams, and any other process is offered hot ones.
        ''' </summary>
        Private Sub UpdateUtilityStreamsComboBox()
            Dim UtilityStreamsList As New List(Of UtilityStream)
            ' If this dummy unit is selected, then no Utility Streams is saved to the Network
            UtilityStreamsList.Add(Me._NewUtilityStream)
            If Me._IsHotProcessStream Then
                UtilityStreamsList.AddRange(Me.UnknownCalculator.Network.GetColdUtilityStreams())
            Else
                UtilityStreamsList.AddRange(Me.UnknownCalculator.Network.GetHotUtilityStreams())
            End If
            Me.cboUtilityStreams.ItemsSource = UtilityStreamsList
        End Sub

#End Region

#Region "Event Handlers"

        ''' <summary>
        ''' Placeholder selection opens a new-stream dialog; any other selection is pushed through
        ''' the SelectedItem binding into the calculator.
        ''' </summary>
        Private Sub HandleComboBoxSelectionChanged(ByVal sender As Object, ByVal e As Controls.SelectionChangedEventArgs)
            Dim combo As Controls.ComboBox = TryCast(sender, Controls.ComboBox)
            If combo Is Nothing Then Return
            Dim us As UtilityStream = TryCast(combo.SelectedItem, UtilityStream)
            If us Is Nothing Then Return
            Dim utilityHotCold As Stream.HotColdOrUndefined
            ' The required utility side is the opposite of the process stream's own flag: Hot
            ' gives Cold, while Cold or Undefined gives Hot.
            If Me.UnknownCalculator.ProcessStream.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot Then
                utilityHotCold = Stream.HotColdOrUndefined.Cold
            Else
                utilityHotCold = Stream.HotColdOrUndefined.Hot
            End If
            Dim be As Data.BindingExpression = combo.GetBindingExpression(Controls.Primitives.Selector.SelectedItemProperty)
            ' The handler relies on SelectedItem being bound; without a binding expression it
            ' cannot push or restore the value, so it throws.
            If be Is Nothing Then Throw New NullReferenceException

            ' When the user picks the placeholder, a new stream with a default name is edited in a
            ' dialog. If both its temperatures are valid it is added to the network, which
            ' triggers a rebuild of the list, and it is assigned only if its side matches;
            ' otherwise the previous stream is kept. For example, with a hot process, a newly
            ' entered hot stream is saved to the network but not assigned.
            If us.GUID = Me._NewUtilityStream.GUID Then
                Dim OldUtilitystreamValue As UtilityStream = Me.UnknownCalculator.UtilityStream
                Dim NewUtilityStream As New UtilityStream With {.Name = Me.UnknownCalculator.Network.GetNetworkItemDefaultName("Utility Stream")}
                UtilityStreamEditor.ShowDialog(NewUtilityStream, Me.UnknownCalculator.Network, Me.UnitManager)

                If UnitUtil.AreValidNumbers(NewUtilityStream.InitialTemperature, NewUtilityStream.FinalTemperature) Then
                    Me.UnknownCalculator.Network.AddOrUpdateNetworkItem(NewUtilityStream)
                    If NewUtilityStream.IsHotColdOrUndefined = utilityHotCold Then
                        UnknownCalculator.UtilityStream = NewUtilityStream
                        'The binded classes should automatically be recreated by the Binding system (bindedclass is bound to the utility stream)
                    Else
                        UnknownCalculator.UtilityStream = OldUtilitystreamValue
                    End If
                Else
                    UnknownCalculator.UtilityStream = OldUtilitystreamValue
                End If
                ' Refreshes the combo box from the calculator, so the displayed selection moves
                ' from the placeholder to whatever stream the calculator now holds.
                be.UpdateTarget()
            Else
                ' An ordinary stream goes straight to the calculator through the binding.
                be.UpdateSource()
            End If
        End Sub

        ''' <summary>
        ''' Builds tab-separated lines in the form label, unit symbol, value, with every label
        ''' fetched in the current language. It writes the exchanger's figures first, then a
        ''' hot-side block and a cold-side block, each giving a stream name and its Tin and Tout.
        ''' </summary>
        Private Sub HandleCopyToClipboard(ByVal sender As Object, ByVal e As RoutedEventArgs)

            Dim result As String = ""
            Dim StrRefro As String = ResourcesUtil.GetString(6102, ResourcesUtil.GetLanguage())
            Dim StrDuty As String = ResourcesUtil.GetString(13049, ResourcesUtil.GetLanguage())
            Dim StrArea As String = ResourcesUtil.GetString(13103, ResourcesUtil.GetLanguage())
            Dim StrU As String = ResourcesUtil.GetString(13104, ResourcesUtil.GetLanguage())
            Dim StrLMDT As String = ResourcesUtil.GetString(7503, ResourcesUtil.GetLanguage())
            Dim StrClient As String = ResourcesUtil.GetString(13105, ResourcesUtil.GetLanguage())
            Dim StrTin As String = ResourcesUtil.GetString(7218, ResourcesUtil.GetLanguage())
            Dim StrTout As String = ResourcesUtil.GetString(4100, ResourcesUtil.GetLanguage())
            Dim StrFournisseur As String = ResourcesUtil.GetString(13106, ResourcesUtil.GetLanguage())

            result &= StrRefro & vbTab & Me.UnknownCalculator.UnitName
            result &= Environment.NewLine

            result &= StrDuty & vbTab & Me.UnknownCalculator.Duty.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.Duty.Value.ToString
            result &= Environment.NewLine

            result &= StrArea & vbTab & Me.UnknownCalculator.Area.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.Area.Value.ToString
            result &= Environment.NewLine

            result &= StrU & vbTab & Me.UnknownCalculator.U.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.U.Value.ToString
            result &= Environment.NewLine

            result &= StrLMDT & vbTab & Me.UnknownCalculator.LMTD.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.LMTD.Value.ToString
            result &= Environment.NewLine

            ' Falls back to the utility stream and then to the placeholder, so a stream name is
            ' always written even when the calculator has no hot stream.
            Dim HotStream As PinchStream = Me.UnknownCalculator.GetHotStream
            If HotStream Is Nothing Then HotStream = Me.UnknownCalculator.UtilityStream
            If HotStream Is Nothing Then HotStream = Me._NewUtilityStream
            result &= StrClient

            result &= Environment.NewLine
            result &= StrRefro & vbTab & HotStream.Name
            result &= Environment.NewLine

            result &= StrTin & vbTab & HotStream.InitialTemperature.CurrentUnitSymbol & vbTab & HotStream.InitialTemperature.Value.ToString
            result &= Environment.NewLine
            result &= StrTout & vbTab & HotStream.FinalTemperature.CurrentUnitSymbol & vbTab & HotStream.FinalTemperature.Value.ToString
            result &= Environment.NewLine

            ' Same fallback chain for the cold side; when neither side is resolved, both blocks
            ' can show the same stream.
            Dim ColdStream As PinchStream = Me.UnknownCalculator.GetColdStream
            If ColdStream Is Nothing Then ColdStream = Me.UnknownCalculator.UtilityStream
            If ColdStream Is Nothing Then ColdStream = Me._NewUtilityStream
            result &= StrFournisseur
            result &= Environment.NewLine
            result &= StrRefro & vbTab & ColdStream.Name
            result &= Environment.NewLine
            result &= StrTin & vbTab & ColdStream.InitialTemperature.CurrentUnitSymbol & vbTab & ColdStream.InitialTemperature.Value.ToString
            result &= Environment.NewLine
            result &= StrTout & vbTab & ColdStream.FinalTemperature.CurrentUnitSymbol & vbTab & ColdStream.FinalTemperature.Value.ToString
            result &= Environment.NewLine

            ' Replaces the current clipboard content with the text built above.
            Clipboard.SetText(result)
        End Sub

        Private Sub HandleCopyImageToClipboard(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ' The current background is cloned and put back after the copy; the white brush used
            ' in the meantime gives the copied image an opaque white background.
            Dim BackgroundPrevious As Brush = Me.MiddleGrid.Background.Clone
            Me.MiddleGrid.Background = New SolidColorBrush(Color.FromRgb(255, 255, 255))
            Util.Form.ClipBoardHelper.CopyFrameworkElementToClipboard(Me.MiddleGrid)
            Me.MiddleGrid.Background = BackgroundPrevious
        End Sub

        ''' <summary>
        ''' Any change in the network items, including a stream added from this page, rebuilds the
        ''' utility stream list.
        ''' </summary>
        Private Sub HandleNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            Me.UpdateUtilityStreamsComboBox()
        End Sub

        Private Sub HandleOKClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim okButton As Button = TryCast(sender, Button)
            ' Moving focus to the button makes a textbox being edited lose focus. TextBox.Text
            ' bindings update their source on LostFocus by default, so the last typed value
            ' reaches the calculator before the network is returned.
            If okButton IsNot Nothing Then okButton.Focus()
            RaiseEvent [Return](Me, New System.Windows.Navigation.ReturnEventArgs(Of ANetwork)(Me.UnknownCalculator.Network))
            Me.Close()
        End Sub

        Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            ' Copies the calculator's hash code on every property change so that watchers of this
            ' dependency property can react.
            Me.UnknownCalculatorHashCode = Me.UnknownCalculator.GetHashCode
        End Sub

        Private Sub HandleShowUtilityStreamClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ' Does nothing until a calculator and a utility stream are both present; the stream is
            ' then edited in place.
            If Me.UnknownCalculator Is Nothing Then Return
            If Me.UnknownCalculator.UtilityStream Is Nothing Then Return
            UtilityStreamEditor.ShowDialog(Me.UnknownCalculator.UtilityStream, Me.UnknownCalculator.Network, Me.UnitManager)
        End Sub

        ''' <summary>
        ''' Change the TemperatureBinder Object of the Tout and Tin TextBox
        ''' </summary>
        ''' <param name="sender">Bind Tout(cbToutBind) from this unit to Tin of the next one or TIn(cbTinBind) from this unit to Tout of the previous one CheckBoxes</param>
        ''' <param name="e"></param>
        Private Sub HandleTemperaturesBinderCheckChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)

            ' Heater units pass Cold and every other unit passes Hot as the stream side to
            ' CreateNewTemperaturesBinder.
            Dim utilityHotCold As Stream.HotColdOrUndefined
            If TypeOf (Me.UnknownCalculator.Unit) Is Heater Then
                utilityHotCold = Stream.HotColdOrUndefined.Cold
            Else
                utilityHotCold = Stream.HotColdOrUndefined.Hot
            End If

            ' Ticking creates a binder with this unit first and the next unit second; unticking
            ' removes the stored binder from the network's list and clears the reference. In both
            ' checkbox cases the direction names the position this unit holds in the pair.
            If sender.Equals(cbToutBind) Then
                If cbToutBind.IsChecked.GetValueOrDefault Then
                    Me.ToutTemperaturesBinder = Me.UnknownCalculator.Network.CreateNewTemperaturesBinder(Me.UnknownCalculator.Unit, Me._NextUnit, utilityHotCold, TemperaturesBinder.BindDirection.BindFromUnit1, Me.UnknownCalculator.ProcessStream.StreamGroupId)
                Else
                    Me.UnknownCalculator.Network.TemperaturesBinders.Remove(Me.ToutTemperaturesBinder)
                    Me.ToutTemperaturesBinder = Nothing
                End If

            ElseIf sender.Equals(cbTinBind) Then
                If cbTinBind.IsChecked.GetValueOrDefault Then
                    ' For Tin the pair is the previous unit then this unit, with BindFromUnit2
                    ' naming this unit's position, which matches the lookup order used in the
                    ' constructor.
                    Me.TinTemperaturesBinder = Me.UnknownCalculator.Network.CreateNewTemperaturesBinder(Me._PreviousUnit, Me.UnknownCalculator.Unit, utilityHotCold, TemperaturesBinder.BindDirection.BindFromUnit2, Me.UnknownCalculator.ProcessStream.StreamGroupId)
                Else
                    Me.UnknownCalculator.Network.TemperaturesBinders.Remove(Me.TinTemperaturesBinder)
                    Me.TinTemperaturesBinder = Nothing
                End If
            End If

        End Sub

        ''' <summary>
        ''' Selecting the whole text on focus means typing replaces the old value instead of
        ''' inserting into it.
        ''' </summary>
        Private Sub HandleTextBoxFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim tb As TextBox = TryCast(sender, TextBox)
            If tb Is Nothing Then Return
            tb.SelectAll()
        End Sub

#End Region

    End Class
End Namespace
