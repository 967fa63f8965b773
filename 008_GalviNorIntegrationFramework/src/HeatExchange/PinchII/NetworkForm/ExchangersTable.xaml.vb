' Shows the units of a heat-exchange network in a data grid and keeps the grid and the network in
' step. The constructor loads the network through UpdateNetwork, which rebuilds the Exchangers
' collection from the network, binds it through a ListCollectionView and re-subscribes to the
' network's PropertyChanged and the collection's CollectionChanged. A TargetingNetwork gets the
' add combo box, deletable rows, the selection check box column and editable columns, while other
' networks hide these and show the area columns. Additions and deletions go to
' Network.NetworkItems and are followed by UpdateNetwork, while the _NewExchangerAdded and
' _TableChanged flags stop event handlers from reacting in the middle of a change.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.ComponentModel
Imports System.Windows.Data
Imports GalviNor.CustomControls
Imports System.Collections.Specialized
Imports System.Windows.Input
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.LanguageResources


Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class ExchangersTable
    Implements INetworkView


#Region " Class's Variables and constants "
    Private _DisposedValue As Boolean
    ''' <summary>
    ''' While True, HandlePropertyChanged returns at once, so property changes raised while a unit
    ''' is being added do not re-evaluate column visibility before the grid is rebuilt.
    ''' </summary>
    Private _NewExchangerAdded As Boolean = False ' True => New exchanger added to the collection, don'update values until the new exchanger has been added to collectino 

    ''' <summary>
    ''' Set only around the network removal in HandleExchangersChanged; while True, UpdateNetwork
    ''' exits at once, so the bound collection is not disposed and replaced while it is still
    ''' raising its own change event.
    ''' </summary>
    Private _TableChanged As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard for HandleCellEditEnding: its own CommitEdit call raises CellEditEnding
    ''' again, and this flag makes that nested call do nothing.
    ''' </summary>
    Private _IsManualEditCommmit As Boolean = False

    ''' <summary>
    ''' Resource id passed to ResourcesUtil.GetString together with the rejected name to build the
    ''' warning shown in HandleCellEditEnding.
    ''' </summary>
    Private Const STR_WARNING_INVALIDNAME As Integer = 14136

    ''' <summary>
    ''' Compared with the edited column's SortMemberPath to detect an edit of the name column.
    ''' </summary>
    Private Const PROPERTY_NAME As String = "Name"
    ''' <summary>
    ''' These values are matched against the Tag of the selected ComboBoxItem in
    ''' HandleAddComboboxSelectionChanged; each one picks the unit type to add.
    ''' </summary>
    Private Const PROPERTY_ADDEXCHANGER As String = "AddExchanger"
    Private Const PROPERTY_ADDCOOLER As String = "AddCooler"
    Private Const PROPERTY_ADDHEATER As String = "AddHeater"
    Private Const PROPERTY_ADDENERGYGAIN As String = "AddEnergyGain"
    Private Const PROPERTY_ADDENVIRONMENT As String = "AddEnvironment"
    Private Const PROPERTY_ADDENERGYLOSS As String = "AddEnergyLoss"

    Private Const PROPERTY_HEADER_EXCHANGER As Integer = 7008

#End Region

#Region "Dependency Property"

    ''' <summary>
    ''' Registered as dependency properties so that bindings in the markup can reach them once
    ''' DataContext is set to the control itself.
    ''' </summary>
    Private Shared ReadOnly ExchangersProperty As DependencyProperty = DependencyProperty.Register("Exchangers", GetType(CustomObservableCollection(Of IUnit)), GetType(ExchangersTable))
    Private Property Exchangers() As CustomObservableCollection(Of IUnit)
        Get
            Return GetValue(ExchangersProperty)
        End Get
        Set(ByVal value As CustomObservableCollection(Of IUnit))
            SetValue(ExchangersProperty, value)
        End Set
    End Property

    Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register("Network", GetType(ANetwork), GetType(ExchangersTable))
    Private Property Network() As ANetwork
        Get
            Return GetValue(NetworkProperty)
        End Get
        Set(ByVal value As ANetwork)
            SetValue(NetworkProperty, value)
        End Set
    End Property

    Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty = DependencyProperty.Register("NetworkHashCode", GetType(Integer), GetType(ExchangersTable))
    Private Property NetworkHashCode() As Integer
        Get
            Return GetValue(NetworkHashCodeProperty)
        End Get
        Set(ByVal value As Integer)
            SetValue(NetworkHashCodeProperty, value)
        End Set
    End Property

    Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(ExchangersTable))
    Private Property UnitManager() As PinchIIUnitManager
        Get
            Return GetValue(UnitManagerProperty)
        End Get
        Set(ByVal value As PinchIIUnitManager)
            SetValue(UnitManagerProperty, value)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' InitializeComponent must run before UpdateNetwork, because UpdateNetwork sets the grid's
    ''' ItemsSource and column visibility. The final AddEventHandlers call does not double the
    ''' subscriptions, because it unsubscribes first.
    ''' </summary>
    Public Sub New(ByVal network As ANetwork, unitManager As PinchIIUnitManager)

        Me.UnitManager = unitManager

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        UpdateNetwork(network)

        ' For a TargetingNetwork, rows can be deleted, units can be added and selected, and the
        ' area columns are hidden; any other network gets the opposite settings.
        If TypeOf (network) Is TargetingNetwork Then
            ExchangersDataGrid.CanUserDeleteRows = True
            AddGrid.Visibility = Visibility.Visible
            columnIsSelected.Visibility = Visibility.Visible
            colArea.Visibility = Visibility.Collapsed
            colAdditionnalArea.Visibility = Visibility.Collapsed
        Else
            ExchangersDataGrid.CanUserDeleteRows = False
            AddGrid.Visibility = Visibility.Collapsed
            columnIsSelected.Visibility = Visibility.Collapsed
            colArea.Visibility = Visibility.Visible
            colAdditionnalArea.Visibility = Visibility.Visible
        End If



        Me.DataContext = Me 'Me is use to access the Network dependency Property for ReadOnly Column
        InitializeColumnReadOnlyProperty()
        AddEventHandlers()
    End Sub

#Region "Event handler - Subscribe / UnSubscribe"
    ''' <summary>
    ''' Always unsubscribes first, so repeated calls leave one subscription per event. Handlers
    ''' attach to whatever Network and Exchangers hold at call time, so it must run after those are
    ''' replaced.
    ''' </summary>
    Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        RemoveEventHandlers()

        If Network IsNot Nothing Then
            AddHandler Network.PropertyChanged, AddressOf HandlePropertyChanged
        End If

        If Exchangers IsNot Nothing Then
            AddHandler Exchangers.CollectionChanged, AddressOf HandleExchangersChanged
        End If
    End Sub

    ' IDISPOSABLE
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Managed cleanup runs only on the first call with disposing True; later calls only set
        ' the flag again.
        If Not _DisposedValue Then
            If disposing Then
                RemoveEventHandlers()
                Exchangers.Dispose()
            End If
        End If

        _DisposedValue = True

    End Sub

    ' IDISPOSABLE
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Prevent finalization code for this object from 
        ' being executed a second time.
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' Initialize ColumnReadOnlyProperty
    ''' </summary>  
    ''' <remarks>In Design Network, some columns are readOnly</remarks>
    Private Sub InitializeColumnReadOnlyProperty()
        If Network Is Nothing Then Exit Sub
        Dim canuserEdit As Boolean = True
        ' The variable actually holds the IsReadOnly value. For a TargetingNetwork it becomes
        ' False and the columns are editable; for any other network they stay read-only.
        If TypeOf (Network) Is TargetingNetwork Then canuserEdit = False
        Me.colExchanger.IsReadOnly = canuserEdit
        Me.colDuty.IsReadOnly = canuserEdit
        Me.colHotStream.IsReadOnly = canuserEdit
        Me.colHotTin.IsReadOnly = canuserEdit
        Me.colHotTout.IsReadOnly = canuserEdit
        Me.colColdStream.IsReadOnly = canuserEdit
        Me.colColdTin.IsReadOnly = canuserEdit
        Me.colColdTout.IsReadOnly = canuserEdit
    End Sub

    Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
        If Network IsNot Nothing Then
            RemoveHandler Network.PropertyChanged, AddressOf HandlePropertyChanged
        End If

        If Exchangers IsNot Nothing Then
            RemoveHandler Exchangers.CollectionChanged, AddressOf HandleExchangersChanged
        End If
    End Sub

#End Region


    Private Sub UpdateNetwork(ByVal newNetwork As ANetwork)
        'Changing the property value have a flickering effect los of performance
        If _TableChanged Then Exit Sub
        ' The hash code is recorded before the early return on a Nothing network, so it always
        ' matches the last non-Nothing network passed in.
        If newNetwork IsNot Nothing Then NetworkHashCode = newNetwork.GetHashCode()
        ' Unsubscribing before Network and Exchangers are replaced stops the old objects from
        ' calling into this table. If newNetwork is Nothing, the handlers stay removed.
        RemoveEventHandlers()
        If newNetwork IsNot Nothing Then

            Network = newNetwork
            ' The previous collection is disposed before GetIUnits supplies a fresh one, so each
            ' call replaces the grid's data rather than editing it.
            If Exchangers IsNot Nothing Then Exchangers.Dispose()
            Exchangers = Network.GetIUnits()


            ' A new view is built on every call, so any sorting or current-item state held by the
            ' previous view is dropped.
            Dim view As New ListCollectionView(Exchangers)
            ExchangersDataGrid.ItemsSource = view

            UpdateColumnVibility()
            If TypeOf (Network) Is TargetingNetwork Then
                AddGrid.Visibility = Visibility.Visible
            Else
                AddGrid.Visibility = Visibility.Collapsed
            End If

            AddEventHandlers()


        End If
    End Sub

    Private Sub UpdateColumnVibility()
        'Handle columns visibility
        '-> DTColumn
        If Me.Network.DTMinType = DTMinType.GlobalContribution Then
            Me.colColdDT.Visibility = Visibility.Collapsed
            Me.colHotDT.Visibility = Visibility.Collapsed
        Else
            Me.colColdDT.Visibility = Visibility.Visible
            Me.colHotDT.Visibility = Visibility.Visible
        End If
    End Sub

#Region "Combobox +1 button Event handler "
    'lancer la comboBox (bouton + assigné a un evenemnt click)
    Private Sub HandleAddButtonClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        cboAdd.IsDropDownOpen = True
    End Sub

    'ajouter l'action de la réinitialisation de la liste dans la fermeture de la ComboBox 
    Private Sub HandleAddComboboxDropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
        ' Resetting to -1 lets the same entry be picked again next time. The SelectionChanged this
        ' raises finds no ComboBoxItem and exits.
        cboAdd.SelectedIndex = -1
    End Sub


    Private Sub HandleAddComboboxSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)
        If Network Is Nothing Then Exit Sub

        Dim comboBoxItem As ComboBoxItem = TryCast(cboAdd.SelectedItem, ComboBoxItem)
        If comboBoxItem Is Nothing Then Exit Sub
        If comboBoxItem.Tag Is Nothing Then Exit Sub

        ' The flag is raised only for the duration of the Add call, which suppresses
        ' HandlePropertyChanged while the network changes.
        _NewExchangerAdded = True
        Select Case comboBoxItem.Tag.ToString()
            Case PROPERTY_ADDEXCHANGER
                Network.NetworkItems.Add(New Exchanger())
#Region "Additional ExchangerItems"
            Case PROPERTY_ADDCOOLER
                Network.NetworkItems.Add(New Cooler())
            Case PROPERTY_ADDHEATER
                Network.NetworkItems.Add(New Heater())
            Case PROPERTY_ADDENERGYGAIN
                Network.NetworkItems.Add(New EnergyGainConnector())
            Case PROPERTY_ADDENVIRONMENT
                Network.NetworkItems.Add(New EnvironmentConnector())
            Case PROPERTY_ADDENERGYLOSS
                Network.NetworkItems.Add(New EnergyLossConnector())
#End Region
        End Select
        _NewExchangerAdded = False

        ' The grid collection is rebuilt from the network so the new unit appears. This also runs
        ' when the tag matched no case and nothing was added.
        Me.UpdateNetwork(Network) 'forced data grid refresh

    End Sub

#End Region

#Region "Button Export Text And IMage"
    Private Sub HandleCopyToClipboard(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.ExchangersDataGrid.CopyToClipBoard()
    End Sub

#End Region
    Private Sub HandleExchangersChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        Select Case e.Action
            Case NotifyCollectionChangedAction.Remove
                ' Only the first removed item is forwarded to the network. Add notifications are
                ' ignored here because additions go through the network directly.
                If e.OldItems.Count < 1 Then Exit Sub
                Dim exchanger As IUnit = TryCast(e.OldItems.Item(0), IUnit)
                ' Guards against UpdateNetwork being reached while this collection is still inside
                ' its own CollectionChanged event.
                _TableChanged = True
                Network.NetworkItems.Remove(exchanger.GUID)
                _TableChanged = False
            Case NotifyCollectionChangedAction.Add

        End Select
    End Sub

    Private Sub HandleExportDataGridToImage(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ClipBoardHelper.CopyFrameworkElementToClipboard(ExchangersDataGrid)
    End Sub

    Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Any other change on the network re-checks whether the DT columns should be shown, for
        ' example after DTMinType changes.
        If _NewExchangerAdded Then Exit Sub
        Me.UpdateColumnVibility()

    End Sub

    Private Sub HandleCellEditEnding(ByVal sender As Object, ByVal e As DataGridCellEditEndingEventArgs)
        'finding a solution to Annonce System.Windows.Controls.CommitError On Validation Binding
        If (e.EditAction = DataGridEditAction.Commit) Then
            If Not _IsManualEditCommmit Then
                _IsManualEditCommmit = True
                Dim propertyName = e.Column.SortMemberPath
                Dim textBoxExchanger As TextBox = Nothing
                If TypeOf (e.EditingElement) Is TextBox Then textBoxExchanger = e.EditingElement
                If propertyName = PROPERTY_NAME And textBoxExchanger IsNot Nothing Then
                    Dim exchanger As INetworkItem = TryCast(e.EditingElement.DataContext, INetworkItem)
                    If exchanger IsNot Nothing Then
                        If exchanger.Name <> textBoxExchanger.Text Then 'name changed
                            ' If another item already uses the name, the edit is cancelled, a
                            ' warning is shown, and the text box is restored from the network's
                            ' stored item, found by GUID.
                            If Not Me.Network.IsNameAvailable(textBoxExchanger.Text, exchanger) Then
                                e.Cancel = True
                                MessageBox.Show(ResourcesUtil.GetString(STR_WARNING_INVALIDNAME, textBoxExchanger.Text))
                                textBoxExchanger.Text = Me.Network.NetworkItems(exchanger.GUID).Name
                            End If
                        End If
                    End If
                End If
                If Not e.Cancel Then
                    ' Commits the whole row, not just the cell. This raises CellEditEnding again,
                    ' and the nested call is absorbed by the flag.
                    ExchangersDataGrid.CommitEdit(DataGridEditingUnit.Row, True)
                End If
                _IsManualEditCommmit = False
            End If

        End If

    End Sub
    Private Sub HandleUnitCheckChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim unitCheckBox As CheckBox = TryCast(sender, CheckBox)
        If unitCheckBox Is Nothing Then Exit Sub

        Dim unit As IUnit = TryCast(unitCheckBox.DataContext, IUnit)
        If unit Is Nothing Then Exit Sub

        ' A null IsChecked counts as unchecked, so the unit's GUID is removed.
        Dim checked As Boolean = unitCheckBox.IsChecked.GetValueOrDefault()
        If checked Then
            ' The Contains checks keep BaseList free of duplicate GUIDs and skip removing a GUID
            ' that is absent.
            If Not Network.TargetingTool.BaseList.Contains(unit.GUID) Then
                Network.TargetingTool.BaseList.Add(unit.GUID)
            End If

        Else
            If Network.TargetingTool.BaseList.Contains(unit.GUID) Then
                Network.TargetingTool.BaseList.Remove(unit.GUID)
            End If
        End If

    End Sub

#Region "DeleteIUnitCommand"

    Private Sub HandleDeleteIUnitCommandCanExecuted(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        ' A TargetingNetwork can always delete. A locked network never can. Otherwise deletion is
        ' allowed only when the command comes from a cell whose row is an IUnit other than an
        ' EnvironmentConnector. Every branch marks the event handled.
        If TypeOf (Me.Network) Is TargetingNetwork Then
            e.CanExecute = True
            e.Handled = True
        Else
            If Me.Network.IsLocked Then
                e.CanExecute = False
                e.Handled = True
            Else
                Dim cell As DataGridCell = TryCast(e.OriginalSource, DataGridCell)
                If cell IsNot Nothing Then
                    If cell.DataContext IsNot Nothing Then
                        Dim unit As IUnit = TryCast(cell.DataContext, IUnit)
                        If unit IsNot Nothing Then
                            If TypeOf (unit) Is EnvironmentConnector Then
                                e.CanExecute = False
                                e.Handled = True
                            Else

                                e.CanExecute = True
                                e.Handled = True
                            End If
                            Exit Sub
                        End If
                    End If
                End If
                e.CanExecute = False
                e.Handled = True
                Exit Sub
            End If
        End If

    End Sub

    Private Sub HandleDeleteIUnitCommandExecuted(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' This acts on the grid's CurrentItem, not on the cell that enabled the command. It
        ' repeats the lock check, and it blocks EnvironmentConnector removal only for an
        ' ADesignNetwork.
        Dim unit As IUnit = TryCast(Me.ExchangersDataGrid.CurrentItem, IUnit)
        If unit Is Nothing Then Exit Sub
        If Me.Network.IsLocked Then Exit Sub
        If TypeOf (Me.Network) Is ADesignNetwork AndAlso TypeOf (unit) Is EnvironmentConnector Then Exit Sub

        ' The unit is removed from the network by GUID, and the grid collection is then rebuilt so
        ' the row disappears.
        Me.Network.NetworkItems.Remove(unit.GUID)
        UpdateNetwork(Me.Network)

    End Sub

#End Region

End Class
End Namespace
