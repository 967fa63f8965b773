' Shows a list of retrofit options in a data grid, grouped by their RetrofitChange, ordered by a
' custom comparer, and with columns the user can show or hide. The constructor wraps the caller's
' list in a ListCollectionView and picks a default sort from the first option's optimization mode.
' It then attaches the settings PropertyChanged handler and applies the default thermodynamic or
' economic column settings, and each settings property change is mapped to one column's
' visibility. Grid events re-sort through RetrofitOptionComparer, check renamed networks against
' the external name check and the other options, and select or clear options. Buttons open modal
' windows showing a read-only network grid or the composite curves of one option, and dispose what
' they built once the window closes.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm

Namespace HeatExchange.PinchII.NetworkWizard

    ''' <summary>
    ''' User control that owns the collection view bound to OptionsDataGrid and keeps the per-table
    ''' RetrofitOptionsSettings in step with the grid's column visibility.
    ''' </summary>
    Public Class OptionsTable : Inherits UserControl : Implements INetworkView

#Region "Fields"
        ''' <summary>
        ''' Supplied by the caller and required non-null; HandleCellEditEnding asks it whether a
        ''' typed network name is already taken outside this table.
        ''' </summary>
        Private _NameAlreadyExist As PinchIIDelegates.NameAlreadyExistsDelegate
        ''' <summary>
        ''' The caller's list itself, not a copy. The collection view, the rename check and the
        ''' select all/none handlers all read it, and Dispose clears this reference.
        ''' </summary>
        Private _RetrofitOptions As List(Of RetrofitOption)
        ''' <summary>
        ''' Built once in the constructor over _RetrofitOptions. It carries the RetrofitChange
        ''' grouping and whichever custom sort is currently active.
        ''' </summary>
        Private _RetrofitOptionsCollectionView As ListCollectionView
        ''' <summary>
        ''' Becomes True on the first Dispose call, so later calls skip the cleanup.
        ''' </summary>
        Private _DisposedValue As Boolean 'To detect redundant calls
#End Region


#Region "Needed to avoid warnings"
        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString to build the titles of the network grid
        ''' and composite curve windows.
        ''' </summary>
        Private Const STR_TITLE_NETWORK_GRID As Integer = 14001
        Private Const STR_TITLE_COMPOSITE_CURVE As Integer = 14000
#End Region

#Region "Constants"
        'Property paths of the user settings entries used when changing the visibility of columns of the options table
        Private Const VISIBILITY_HOT_UTILITY As String = "HotUtilityVisibility"
        Private Const VISIBILITY_COLD_UTILITY As String = "ColdUtilityVisibility"
        Private Const VISIBILITY_UTILITY_COST As String = "UtilityCostVisibility"
        Private Const VISIBILITY_HOT_UTILITY_SAVINGS As String = "HotUtilitySavingsVisibility"
        Private Const VISIBILITY_COLD_UTILITY_SAVINGS As String = "ColdUtilitySavingsVisibility"
        Private Const VISIBILITY_CROSS_PINCH As String = "CrossPinchVisibility"
        Private Const VISIBILITY_HEAT_EXCHANGER_NETWORK As String = "HeatExchangerNetworkVisibility"
        Private Const VISIBILITY_COMPOSITE_CURVES As String = "CompositeCurvesVisibility"
        Private Const VISIBILITY_NB_NEW_EXCHANGERS As String = "NumberOfNewHxVisibility"
        Private Const VISIBILITY_NB_MODIFIED_EXCHANGERS As String = "NumberOfModifiedHxVisibility"
        Private Const VISIBILITY_TOTAL_NB_EXCHANGERS As String = "TotalNumberOfExchangersVisibility"
        Private Const VISIBILITY_ADDITIONAL_AREA As String = "AdditionnalAreaVisibility"
        Private Const VISIBILITY_TOTAL_AREA As String = "TotalAreaVisibility"
        Private Const VISIBILITY_CAPITAL_INSTALLATION_COST As String = "CapitalAndInstallationCostVisibility"
        Private Const VISIBILITY_PAYBACK_COST As String = "PaybackPeriodCostVisibility"
        Private Const VISIBILITY_TOTAL_ANNUAL_COST As String = "TotalAnnualCostVisibility"
#End Region

#Region "Helper class : RetrofitOptionComparer"
        ''' <summary>
        ''' Orders RetrofitOption rows by one result column. Options whose RetrofitChange is None
        ''' are always placed before all others, whatever the sort direction.
        ''' </summary>
        Private Class RetrofitOptionComparer : Implements System.Collections.IComparer
            ''' <summary>
            ''' Each path constant is matched against the column name after the "NetworkResults."
            ''' and "RetrofitNetwork." prefixes have been stripped.
            ''' </summary>
            Private Const COLUMN_SORT_PATH_NAME As String = "Name"
            Private Const COLUMN_SORT_PATH_UTILITY_COST As String = "UtilityCost"
            ''' <summary>
            ''' Public so that the default sort can refer to it; the constructor currently passes
            ''' the same text as a literal.
            ''' </summary>
            Public Const COLUMN_SORT_PATH_HOT_UTILITY As String = "HotUtility"
            Private Const COLUMN_SORT_PATH_HOT_UTILITY_SAVINGS As String = "HotUtilitySavings"
            Private Const COLUMN_SORT_PATH_COLD_UTILITY As String = "ColdUtility"
            Private Const COLUMN_SORT_PATH_COLD_UTILITY_SAVINGS As String = "ColdUtilitySavings"
            Private Const COLUMN_SORT_PATH_CROSS_PINCH As String = "CrossPinch"
            Private Const COLUMN_SORT_PATH_NUMBER_NEW_UNITS As String = "NumberOfNewUnits"
            Private Const COLUMN_SORT_PATH_TOTAL_UNITS As String = "Units"
            Private Const COLUMN_SORT_PATH_MODIFIED_UNITS As String = "NumberOfModifiedUnits"
            Private Const COLUMN_SORT_PATH_ANNUAL_UTILITY_COST As String = "AnnualUtilityCost"
            ''' <summary>
            ''' The sort path keeps the model's spelling "AdditionnalArea", so a column path spelled
            ''' differently would match no case.
            ''' </summary>
            Private Const COLUMN_SORT_PATH_ADDITIONAL_AREA As String = "AdditionnalArea"
            Private Const COLUMN_SORT_PATH_TOTAL_AREA As String = "TotalArea"
            Private Const COLUMN_SORT_PATH_CAPITAL_COST As String = "CapitalCost"
            Public Const COLUMN_SORT_PATH_TOTAL_ANNUAL_COST As String = "TotalAnnualCost"
            Private Const COLUMN_SORT_PATH_PAYBACK_PERIOD As String = "PaybackPeriod"

            Private _ColumnName As String
            Private _SortDirection As System.ComponentModel.ListSortDirection

            ''' <summary>
            ''' The prefixes are removed here as well, so both "RetrofitNetwork.Name" and "Name" end
            ''' up as "Name", and "NetworkResults.TotalArea" ends up as "TotalArea".
            ''' </summary>
            Public Sub New(ByVal columnName As String, sortDirection As ComponentModel.ListSortDirection)
                _ColumnName = columnName
                _ColumnName = _ColumnName.Replace("NetworkResults.", "")
                _ColumnName = _ColumnName.Replace("RetrofitNetwork.", "")
                _SortDirection = sortDirection
            End Sub

            ''' <summary>
            ''' Any argument that is not a RetrofitOption makes the result 0, so such items are
            ''' treated as equal.
            ''' </summary>
            Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
                Dim RetrofitOption1 As RetrofitOption = TryCast(x, RetrofitOption)
                Dim RetrofitOption2 As RetrofitOption = TryCast(y, RetrofitOption)
                Dim returnValue As Integer = 0
                If RetrofitOption1 IsNot Nothing AndAlso RetrofitOption2 IsNot Nothing Then
                    ' Options with no change win before the column is read. With A.None and
                    ' B.AddExchanger the result is -1 for ascending and for descending alike,
                    ' because these early returns skip the inversion below.
                    If RetrofitOption1.RetrofitChange = RetrofitChanges.None And RetrofitOption2.RetrofitChange <> RetrofitChanges.None Then Return -1
                    If RetrofitOption2.RetrofitChange = RetrofitChanges.None And RetrofitOption1.RetrofitChange <> RetrofitChanges.None Then Return 1
                    Dim comp As Integer = 0

                    ' If both options have the same RetrofitChange state, the named column
                    ' decides. An unknown name falls to Case Else, leaves comp at 0, and the pair
                    ' counts as equal.
                    Select Case _ColumnName
                        Case COLUMN_SORT_PATH_NAME : comp = RetrofitOption1.RetrofitNetwork.Name.CompareTo(RetrofitOption2.RetrofitNetwork.Name)
                        Case COLUMN_SORT_PATH_UTILITY_COST : comp = RetrofitOption1.NetworkResults.UtilityCost.CompareTo(RetrofitOption2.NetworkResults.UtilityCost)
                        Case COLUMN_SORT_PATH_HOT_UTILITY : comp = RetrofitOption1.NetworkResults.HotUtility.CompareTo(RetrofitOption2.NetworkResults.HotUtility)
                        ' The savings columns are ordered by HotEnergyUnit and ColdEnergyUnit, not
                        ' by a savings value.
                        Case COLUMN_SORT_PATH_HOT_UTILITY_SAVINGS : comp = RetrofitOption1.NetworkResults.HotEnergyUnit.CompareTo(RetrofitOption2.NetworkResults.HotEnergyUnit)
                        Case COLUMN_SORT_PATH_COLD_UTILITY : comp = RetrofitOption1.NetworkResults.ColdUtility.CompareTo(RetrofitOption2.NetworkResults.ColdUtility)
                        Case COLUMN_SORT_PATH_COLD_UTILITY_SAVINGS : comp = RetrofitOption1.NetworkResults.ColdEnergyUnit.CompareTo(RetrofitOption2.NetworkResults.ColdEnergyUnit)
                        Case COLUMN_SORT_PATH_CROSS_PINCH : comp = RetrofitOption1.NetworkResults.CrossPinch.CompareTo(RetrofitOption2.NetworkResults.CrossPinch)
                        Case COLUMN_SORT_PATH_NUMBER_NEW_UNITS : comp = RetrofitOption1.NetworkResults.NumberOfNewUnits.CompareTo(RetrofitOption2.NetworkResults.NumberOfNewUnits)
                        Case COLUMN_SORT_PATH_TOTAL_UNITS : comp = RetrofitOption1.NetworkResults.Units.CompareTo(RetrofitOption2.NetworkResults.Units)
                        Case COLUMN_SORT_PATH_MODIFIED_UNITS : comp = RetrofitOption1.NetworkResults.NumberOfModifiedUnits.CompareTo(RetrofitOption2.NetworkResults.NumberOfModifiedUnits)
                        ' AnnualUtilityCost and UtilityCost both compare
                        ' NetworkResults.UtilityCost, so these two columns sort the same way.
                        Case COLUMN_SORT_PATH_ANNUAL_UTILITY_COST : comp = RetrofitOption1.NetworkResults.UtilityCost.CompareTo(RetrofitOption2.NetworkResults.UtilityCost)
                        Case COLUMN_SORT_PATH_ADDITIONAL_AREA : comp = RetrofitOption1.NetworkResults.AdditionnalArea.CompareTo(RetrofitOption2.NetworkResults.AdditionnalArea)
                        Case COLUMN_SORT_PATH_TOTAL_AREA : comp = RetrofitOption1.NetworkResults.TotalArea.CompareTo(RetrofitOption2.NetworkResults.TotalArea)
                        Case COLUMN_SORT_PATH_CAPITAL_COST : comp = RetrofitOption1.NetworkResults.CapitalCost.CompareTo(RetrofitOption2.NetworkResults.CapitalCost)
                        Case COLUMN_SORT_PATH_TOTAL_ANNUAL_COST : comp = RetrofitOption1.NetworkResults.TotalAnnualCost.CompareTo(RetrofitOption2.NetworkResults.TotalAnnualCost)
                        Case COLUMN_SORT_PATH_PAYBACK_PERIOD : comp = RetrofitOption1.NetworkResults.PaybackPeriod.CompareTo(RetrofitOption2.NetworkResults.PaybackPeriod)
                        Case Else
                    End Select
                    ' Descending only negates the column result. For example, a TotalAnnualCost
                    ' comparison of 100 against 200 gives -1, and descending turns it into 1.
                    If _SortDirection = ComponentModel.ListSortDirection.Descending Then comp = -comp
                    returnValue = comp
                End If
                Return returnValue
            End Function
        End Class
#End Region

#Region "Dependancy properties and event args"
        ''' <summary>
        ''' Stored as a dependency property so that XAML bindings through the DataContext (set to
        ''' Me) can reach the column settings.
        ''' </summary>
        Private Shared ReadOnly RetrofitOptionsSettingsProperty As DependencyProperty = DependencyProperty.Register("RetrofitOptionsSettings", GetType(Model.RetrofitOptionsSettings), GetType(OptionsTable))
        Private Property RetrofitOptionsSettings() As Model.RetrofitOptionsSettings
            Get
                Return CType(GetValue(RetrofitOptionsSettingsProperty), Model.RetrofitOptionsSettings)
            End Get
            Set(value As Model.RetrofitOptionsSettings)
                SetValue(RetrofitOptionsSettingsProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' Unit manager passed on to the network grid and curve viewer windows; it is required
        ''' non-null by the constructor.
        ''' </summary>
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(OptionsTable))
        Private Property UnitManager() As PinchIIUnitManager
            Get
                Return CType(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(ByVal value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property
#End Region


        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="retrofitOptions"></param>
        ''' <param name="unitManager"></param>
        Public Sub New(retrofitOptions As List(Of RetrofitOption), unitManager As PinchIIUnitManager, nameAlreadyExistFct As PinchIIDelegates.NameAlreadyExistsDelegate, optimizationMode As OptimizationMode.enumOptimizationMode)
            'DO NOT REMOVE THIS INITIALIZE COMPONENT : Loads the objects on the xaml
            InitializeComponent()
            ' The argument checks run after InitializeComponent, so the XAML controls already
            ' exist when an ArgumentNullException is thrown.
            If retrofitOptions Is Nothing Then Throw New ArgumentNullException
            If unitManager Is Nothing Then Throw New ArgumentNullException
            If nameAlreadyExistFct Is Nothing Then Throw New ArgumentNullException
            _NameAlreadyExist = nameAlreadyExistFct
            _RetrofitOptions = retrofitOptions
            Me.UnitManager = unitManager
            _RetrofitOptionsCollectionView = New ListCollectionView(_RetrofitOptions)
            ' Rows are grouped by their RetrofitChange value. GroupHeaderConverter turns each
            ' value into the group header text.
            _RetrofitOptionsCollectionView.GroupDescriptions.Add(New PropertyGroupDescription("RetrofitChange", New GroupHeaderConverter))
            ' With an empty list no CustomSort is set and rows stay in list order. The default
            ' sort is chosen from the first option's network mode, not from the optimizationMode
            ' argument.
            If _RetrofitOptions.Count >= 1 Then
                'Since we are in thermodynamic we sort by hot utility ascending
                If _RetrofitOptions.Item(0).RetrofitNetwork.OptimizationMode = Model.OptimizationMode.enumOptimizationMode.Thermodynamic Then
                    ' In thermodynamic mode the lowest hot utility comes first. Otherwise the
                    ' lowest total annual cost comes first, and in both cases options with no
                    ' change lead.
                    _RetrofitOptionsCollectionView.CustomSort = New RetrofitOptionComparer("HotUtility", ComponentModel.ListSortDirection.Ascending)
                Else
                    'Sorting with cost ascending as default sorting value
                    _RetrofitOptionsCollectionView.CustomSort = New RetrofitOptionComparer("TotalAnnualCost", ComponentModel.ListSortDirection.Ascending)
                End If
            End If
            ' The grid is bound to the view rather than to the list, so grouping and custom
            ' sorting apply to what is shown.
            Me.OptionsDataGrid.ItemsSource = _RetrofitOptionsCollectionView

            ' Picks the options whose network name contains "*". The star legend label is shown
            ' only when at least one such name exists.
            Dim validRetrofitOptions =
               From retrofitOption As RetrofitOption In _RetrofitOptionsCollectionView.Cast(Of Object)()
               Where retrofitOption.RetrofitNetwork.Name.Contains("*")
            Dim retrofitOptionList As List(Of RetrofitOption) = validRetrofitOptions.ToList()

            'If no star, hide star definition
            If retrofitOptionList Is Nothing OrElse retrofitOptionList.Count = 0 Then
                lbStarDefinition.Visibility = Visibility.Collapsed
            Else
                lbStarDefinition.Visibility = Visibility.Visible
            End If

            ' The control is its own DataContext, so XAML bindings resolve against the dependency
            ' properties declared above.
            Me.DataContext = Me

            'Get the visibility settings from user settings 
            Me.RetrofitOptionsSettings = New Model.RetrofitOptionsSettings

            're-apply event handler to handle changes while window is alive
            AddEventHandlers()

            ' The defaults are applied after AddEventHandlers has attached the handler, so any
            ' PropertyChanged the Apply methods raise already reaches
            ' HandleRetrofitOptionsSettingsPropertyChanged and updates column visibility.
            If optimizationMode = Model.OptimizationMode.enumOptimizationMode.Thermodynamic Then
                Me.RetrofitOptionsSettings.ApplyDefaultThermodynamicSettings()
            Else
                Me.RetrofitOptionsSettings.ApplyDefaultEconomicSettings()
            End If
        End Sub
        ''' <summary>
        ''' Add handler
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            ' Detaching first means that calling this more than once still leaves exactly one
            ' subscription on the settings object.
            RemoveEventHandlers()
            If Me.RetrofitOptionsSettings IsNot Nothing Then AddHandler Me.RetrofitOptionsSettings.PropertyChanged, AddressOf HandleRetrofitOptionsSettingsPropertyChanged
        End Sub

        ''' <summary>
        ''' Convert boolean to the 2 visibility : hidden or visible
        ''' </summary>
        ''' <param name="value"></param>
        ''' <returns></returns>
        Private Function BooleanToVisibility(value As Boolean) As Visibility
            ' False maps to Hidden rather than Collapsed; it is used only for grid column
            ' visibility.
            If value Then
                Return Visibility.Visible
            Else
                Return Visibility.Hidden
            End If
        End Function


        ''' <summary>
        ''' Only a disposing call detaches the settings handler and drops the list reference. The
        ''' flag is set in every case, so a later Dispose(True) after a Dispose(False) does no
        ''' cleanup.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me._DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                    _RetrofitOptions = Nothing
                End If
            End If
            Me._DisposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            ' Tells the runtime that no finalizer needs to run for this instance once cleanup has
            ' been done.
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Remove handlers
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            ' Uses the same AddressOf target as AddEventHandlers; if RetrofitOptionsSettings was
            ' replaced in between, the handler stays attached to the old object.
            If Me.RetrofitOptionsSettings IsNot Nothing Then RemoveHandler Me.RetrofitOptionsSettings.PropertyChanged, AddressOf HandleRetrofitOptionsSettingsPropertyChanged
        End Sub

        ''' <summary>
        ''' Copy the table data to clipboard
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleCopyToClipboard(sender As System.Object, e As System.Windows.RoutedEventArgs)
            ' CopyToClipBoard is called on OptionsDataGrid, so the clipboard content depends on
            ' the rows and columns that helper reads.
            Me.OptionsDataGrid.CopyToClipBoard()
        End Sub

        ''' <summary>
        ''' Edition of cells for retrofit option table
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleCellEditEnding(sender As Object, e As System.Windows.Controls.DataGridCellEditEndingEventArgs)
            'Get the source textbox
            Dim textBox As TextBox = TryCast(e.EditingElement, TextBox)
            ' Only text edits are checked; the rest of the method deals only with the name column.
            If textBox Is Nothing Then Return
            Dim retrofitOption As RetrofitOption = TryCast(textBox.DataContext, RetrofitOption)
            If retrofitOption Is Nothing Then Return
            ' Only the network name column is validated and written back by hand. Edits to other
            ' columns are left to their own bindings.
            If e.Column.SortMemberPath = "RetrofitNetwork.Name" Then
                Dim bindingExpression As Data.BindingExpression = textBox.GetBindingExpression(TextBox.TextProperty)
                Dim correctInput As Boolean = True
                ' A name is rejected if the external check reports it, or if any other option in
                ' this table already has it. The option being edited is skipped by matching GUID,
                ' so it cannot block its own name.
                If _NameAlreadyExist(textBox.Text) Then correctInput = False
                For Each [option] As RetrofitOption In _RetrofitOptions
                    If [option].RetrofitNetwork.GUID = retrofitOption.RetrofitNetwork.GUID Then

                    ElseIf [option].RetrofitNetwork.Name = textBox.Text Then
                        correctInput = False
                        Exit For
                    End If
                Next
                ' On rejection the user is warned and UpdateTarget reloads the textbox from the
                ' bound name, so the old value is kept. On success the text is pushed to the
                ' source unless the edit was cancelled.
                If Not correctInput Then
                    MessageBox.Show(ResourcesUtil.GetString(1036), ResourcesUtil.GetString(3120), MessageBoxButton.OK, MessageBoxImage.Exclamation)
                    bindingExpression.UpdateTarget()
                ElseIf bindingExpression IsNot Nothing AndAlso Not e.Cancel Then
                    bindingExpression.UpdateSource()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sorting of retrofit options in datagrid
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleDataGridSorting(sender As System.Object, e As System.Windows.Controls.DataGridSortingEventArgs)
            'Handle the sorting to have a custom behaviour
            e.Handled = True
            ' ItemsSource is already a ListCollectionView, so GetDefaultView returns that same
            ' view instead of creating a new one.
            Dim CollectionView As ListCollectionView = CType(CollectionViewSource.GetDefaultView(Me.OptionsDataGrid.ItemsSource), ListCollectionView)
            ' The direction alternates: an unsorted column or an Ascending one (value 0) becomes
            ' Descending, and a Descending one becomes Ascending. The first click on a column
            ' therefore sorts it descending.
            If e.Column.SortDirection Is Nothing OrElse e.Column.SortDirection = 0 Then
                e.Column.SortDirection = ComponentModel.ListSortDirection.Descending
            Else : e.Column.SortDirection = ComponentModel.ListSortDirection.Ascending
            End If
            ' The path is stripped of "NetworkResults." here and again in the comparer
            ' constructor, which also strips "RetrofitNetwork.". "NetworkResults.PaybackPeriod"
            ' becomes "PaybackPeriod".
            CollectionView.CustomSort = New RetrofitOptionComparer(e.Column.SortMemberPath.Replace("NetworkResults.", ""), e.Column.SortDirection)
        End Sub

        Private Sub HandleExportDataGridToImage(sender As Object, e As Windows.RoutedEventArgs)
            ' Passes the whole data grid element to the clipboard helper rather than its row data.
            GalviNor.Util.Form.ClipBoardHelper.CopyFrameworkElementToClipboard(Me.OptionsDataGrid)
        End Sub

        ''' <summary>
        ''' Handle value changing on one of the user settings (RetrofitOptionsSettings)
        ''' </summary>
        ''' <param name="sender">The UserSettings object specific of the table which triggered the event</param>
        ''' <param name="e">Event argument indicating what property was changed</param>
        ''' <remarks></remarks>
        Private Sub HandleRetrofitOptionsSettingsPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
            ' PropertyName is matched against the visibility constants. Each match re-reads that
            ' setting and shows or hides one column, and any other property name is ignored.
            Select Case e.PropertyName
                Case VISIBILITY_HOT_UTILITY : Me.HotUtilityColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.HotUtilityVisibility)
                Case VISIBILITY_COLD_UTILITY : Me.ColdUtilityColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.ColdUtilityVisibility)
                Case VISIBILITY_UTILITY_COST : Me.UtilityCostColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.UtilityCostVisibility)
                Case VISIBILITY_HOT_UTILITY_SAVINGS : Me.HotUtilitySavingsColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.HotUtilitySavingsVisibility)
                Case VISIBILITY_COLD_UTILITY_SAVINGS : Me.ColdUtilitySavingsColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.ColdUtilitySavingsVisibility)
                Case VISIBILITY_CROSS_PINCH : Me.CrossPinchColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.CrossPinchVisibility)
                Case VISIBILITY_HEAT_EXCHANGER_NETWORK : Me.HeatExchangerNetworkColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.HeatExchangerNetworkVisibility)
                Case VISIBILITY_COMPOSITE_CURVES : Me.CompositeCurvesColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.CompositeCurvesVisibility)
                Case VISIBILITY_NB_NEW_EXCHANGERS : Me.NumberOfNewHxColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.NumberOfNewHxVisibility)
                Case VISIBILITY_NB_MODIFIED_EXCHANGERS : Me.NumberOfModifiedHxColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.NumberOfModifiedHxVisibility)
                Case VISIBILITY_TOTAL_NB_EXCHANGERS : Me.TotalNumberOfExchangersColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.TotalNumberOfExchangersVisibility)
                Case VISIBILITY_ADDITIONAL_AREA : Me.AdditionnalAreaColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.AdditionnalAreaVisibility)
                Case VISIBILITY_TOTAL_AREA : Me.TotalAreaColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.TotalAreaVisibility)
                ' The settings property CapitalAndInstallationCostVisibility drives the column
                ' named CapitalCostColumn.
                Case VISIBILITY_CAPITAL_INSTALLATION_COST : Me.CapitalCostColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.CapitalAndInstallationCostVisibility)
                Case VISIBILITY_PAYBACK_COST : Me.PaybackPeriodCostColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.PaybackPeriodCostVisibility)
                Case VISIBILITY_TOTAL_ANNUAL_COST : Me.TotalAnnualCostColumn.Visibility = BooleanToVisibility(Me.RetrofitOptionsSettings.TotalAnnualCostVisibility)
            End Select
        End Sub

        ''' <summary>
        ''' Handler for the button "select all"
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleSelectAllClick(sender As System.Object, e As System.Windows.RoutedEventArgs)
            ' Only options whose network is a RetrofitNetwork and whose RetrofitChange is not None
            ' become selected. Other options keep their current state.
            For Each retrofitOption As RetrofitOption In _RetrofitOptions
                If Not TypeOf retrofitOption.RetrofitNetwork Is RetrofitNetwork Then Continue For
                If retrofitOption.RetrofitChange = RetrofitChanges.None Then Continue For
                retrofitOption.IsSelected = True
            Next
        End Sub

        ''' <summary>
        ''' Handler for the button "select none"
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleSelectNoneClick(sender As System.Object, e As System.Windows.RoutedEventArgs)
            ' Unlike select all, this clears every option, including those with no change and
            ' those whose network is of another type.
            For Each retrofitOption As RetrofitOption In _RetrofitOptions
                retrofitOption.IsSelected = False
            Next
        End Sub

        ''' <summary>
        ''' Click handler for the user column settings button. It shows the user settings controls 
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleSettingsClick(sender As Object, e As System.Windows.RoutedEventArgs)
            'Attempt to get the sender as a button
            Dim senderButton As Button = TryCast(sender, Button)
            ' The popup is placed against whichever button raised the click, so several settings
            ' buttons can share it.
            If senderButton Is Nothing Then Return
            'Set the popup placement target to the sender button
            Me.SettingsPopup.PlacementTarget = senderButton
            'Open the popup 
            Me.SettingsPopup.IsOpen = True
        End Sub

        ''' <summary>
        ''' Close the user column settings window
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleSettingsPopupCloseButtonClick(sender As System.Object, e As System.Windows.RoutedEventArgs)
            ' Only closes the popup; changes made inside it have already reached
            ' RetrofitOptionsSettings through its bindings.
            Me.SettingsPopup.IsOpen = False
        End Sub

        ''' <summary>
        ''' Display in a new windows the grid showing a retrofit network solution 
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleShowGridClick(sender As Object, e As System.Windows.RoutedEventArgs)
            Dim senderButton As Button = TryCast(sender, Button)
            If senderButton Is Nothing Then Return
            ' The button's Tag must hold an ADesignNetwork; any other Tag leaves the click without
            ' effect.
            If senderButton.Tag Is Nothing Then Return
            Dim designNetwork As ADesignNetwork = TryCast(senderButton.Tag, ADesignNetwork)
            If designNetwork Is Nothing Then Return
            ' The viewer is given a clone, so the read-only grid never shares the row's network.
            ' The clone is disposed at the end of the method.
            designNetwork = CType(designNetwork.Clone(), ADesignNetwork)
            Dim networkGrid As NetworkGrid = New NetworkGrid(designNetwork, Me.UnitManager)
            networkGrid.IsReadOnly = True
            ' The WPF NetworkGrid is shown in a Windows Forms form through an ElementHost that
            ' fills the form.
            Dim customForm As New System.Windows.Forms.Form
            Dim elemHost As New System.Windows.Forms.Integration.ElementHost

            If designNetwork IsNot Nothing AndAlso designNetwork.Name IsNot Nothing Then
                customForm.Text = designNetwork.Name & " " & ResourcesUtil.GetString(STR_TITLE_NETWORK_GRID)
            Else : customForm.Text = ResourcesUtil.GetString(STR_TITLE_NETWORK_GRID)
            End If
            customForm.WindowState = Windows.Forms.FormWindowState.Maximized
            elemHost.Dock = Windows.Forms.DockStyle.Fill
            elemHost.Child = networkGrid
            customForm.Dock = Windows.Forms.DockStyle.Fill
            customForm.Controls.Add(elemHost)
            ' ShowDialog blocks until the form is closed, so the cleanup below only runs after the
            ' user has dismissed it.
            customForm.ShowDialog()

            ' The grid, form, host and cloned network are all disposed after the dialog closes;
            ' the original tagged network is not touched.
            networkGrid.Dispose()
            customForm.Dispose()
            elemHost.Dispose()
            networkGrid = Nothing
            customForm = Nothing
            elemHost = Nothing
            designNetwork.Dispose()
        End Sub

        ''' <summary>
        ''' Display in a new windows the composite curve of a retrofit network 
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleShowCurveClick(sender As Object, e As System.Windows.RoutedEventArgs)
            Dim senderButton As Button = TryCast(sender, Button)
            If senderButton Is Nothing Then Return
            If senderButton.Tag Is Nothing Then Return
            ' The button's Tag must hold a RetrofitOption; other tags end the handler.
            If Not TypeOf senderButton.Tag Is RetrofitOption Then Return
            Dim retrofitOption As RetrofitOption = CType(senderButton.Tag, RetrofitOption)
            ' An added or relocated exchanger with no exchanger id opens no curve window. Other
            ' change kinds open it even when the id is Guid.Empty.
            If retrofitOption.ModifiedOrAddedHxId.Equals(Guid.Empty) Then
                If retrofitOption.RetrofitChange = RetrofitChanges.AddExchanger Then Return
                If retrofitOption.RetrofitChange = RetrofitChanges.RelocateExchanger Then Return
            End If
            Dim curveViewer As UI.MainCurveViewer = New UI.MainCurveViewer()
            ' The view model is built on the option's own network, not a clone, for a composite
            ' plot.
            Dim viewModel As New MainCurveViewerViewModel(retrofitOption.RetrofitNetwork, Me.UnitManager, CurvesEnum.PlotterType.Composite, True)
            curveViewer.DataContext = viewModel
            'Preselect the targeted exchanger
            viewModel.SelectedExchanger = viewModel.ExchangersList.FirstOrDefault(Function(exchanger As ExchangerItemViewModel) exchanger.Id = retrofitOption.ModifiedOrAddedHxId)
            Dim customForm As New Window

            If retrofitOption IsNot Nothing AndAlso retrofitOption.RetrofitNetwork IsNot Nothing Then
                customForm.Title = retrofitOption.RetrofitNetwork.Name & " " & ResourcesUtil.GetString(STR_TITLE_COMPOSITE_CURVE)
            Else : customForm.Title = ResourcesUtil.GetString(STR_TITLE_COMPOSITE_CURVE)
            End If

            customForm.WindowState = WindowState.Normal
            customForm.Content = curveViewer
            ' Fixed 1024 by 768 modal window, unlike the network grid form, which opens maximized.
            customForm.Width = 1024
            customForm.Height = 768

            customForm.ShowDialog()

            If curveViewer IsNot Nothing Then
                ' After the window closes, the view model is disposed through IDisposable and the
                ' references are cleared, so it is released once the window is gone.
                Dim disposable As IDisposable = TryCast(curveViewer.DataContext, MainCurveViewerViewModel)
                If disposable IsNot Nothing Then disposable.Dispose()
            End If
            If curveViewer IsNot Nothing Then
                curveViewer.DataContext = Nothing
                curveViewer = Nothing
            End If
            customForm.DataContext = Nothing
            customForm = Nothing
        End Sub
    End Class
End Namespace
