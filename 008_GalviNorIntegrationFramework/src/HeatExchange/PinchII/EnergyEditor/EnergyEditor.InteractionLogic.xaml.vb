Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.ErrorViews
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Navigation
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.EnergyEditor

    ''' <summary>
    ''' Interaction logic for EnergyEditor.xaml
    ''' </summary>
    Partial Public Class EnergyEditor
        Inherits PageFunction(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork)
        Implements GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.INetworkView

#Region "Fields"

        ''' <summary>
        ''' The next unit in the network
        ''' </summary>
        Private _NextUnit As IUnit

        ''' <summary>
        ''' The Unit that comes before the one we are editing
        ''' </summary>
        Private _PreviousUnit As IUnit

        ''' <summary>
        ''' Resource ids for ResourcesUtil.GetString. The first two give the window title, the last
        ''' two the error bar label.
        ''' </summary>
        Private Const STR_EDITOR_ENERGY_GAIN As Integer = 13131
        Private Const STR_EDITOR_ENERGY_LOSS As Integer = 13138
        Private Const STR_ENERGY_GAIN As Integer = 13130
        Private Const STR_ENERGY_LOSS As Integer = 13137

#End Region

#Region "Properties"

        ''' <summary>
        ''' Indicates if the unit we are 
        ''' editing is in a hot stream
        ''' </summary>
        Private Property IsHotStream() As Boolean
            Get
                ' GetValue returns Object. The implicit narrowing here and in the other getters
                ' requires Option Strict Off.
                Return GetValue(IsHotStreamProperty)
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsHotStreamProperty, value)
            End Set
        End Property

        ''' <inheritdoc/>
        Public Property IsReadOnly() As Boolean
            Get
                Return GetValue(IsReadOnlyProperty)
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the previous unit unknown calculator
        ''' </summary>
        Private Property PreviousUnknownCalculator() As UnitUnknownCalculator
            Get
                Return GetValue(PreviousUnknownCalculatorProperty)
            End Get
            Set(ByVal value As UnitUnknownCalculator)
                SetValue(PreviousUnknownCalculatorProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the next unit unknown calculator
        ''' </summary>
        Private Property NextUnknownCalculator() As UnitUnknownCalculator
            Get
                Return GetValue(NextUnknownCalculatorProperty)
            End Get
            Set(ByVal value As UnitUnknownCalculator)
                SetValue(NextUnknownCalculatorProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the temperature binder for
        ''' the temperature in
        ''' </summary>
        Private Property TinTemperaturesBinder() As TemperaturesBinder
            Get
                Return GetValue(TinTemperaturesBinderProperty)
            End Get
            Set(ByVal value As TemperaturesBinder)
                SetValue(TinTemperaturesBinderProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the temperature binder for
        ''' the temperature out
        ''' </summary>
        Private Property ToutTemperaturesBinder() As TemperaturesBinder
            Get
                Return GetValue(ToutTemperaturesBinderProperty)
            End Get
            Set(ByVal value As TemperaturesBinder)
                SetValue(ToutTemperaturesBinderProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the unknown calculator
        ''' </summary>
        Private Property UnknownCalculator() As EnergyEditorCalculator
            Get
                Return GetValue(UnknownCalculatorProperty)
            End Get
            Set(ByVal value As EnergyEditorCalculator)
                SetValue(UnknownCalculatorProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Get or set the hash code 
        ''' calculated for the unknown calculator
        ''' at load
        ''' </summary>
        Private Property UnknownCalculatorHashCode() As Integer
            Get
                Return GetValue(UnknownCalculatorHashCodeProperty)
            End Get
            Set(ByVal value As Integer)
                SetValue(UnknownCalculatorHashCodeProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the UnitNodes manager
        ''' </summary>
        Private Property UnitManager() As PinchIIUnitManager
            Get
                Return GetValue(UnitManagerProperty)
            End Get
            Set(ByVal value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property

#End Region

#Region "Dependency properties"

        ''' <summary>
        ''' A dependency property that indicates if the unit we are 
        ''' editing is in a hot stream
        ''' </summary>
        Private Shared ReadOnly IsHotStreamProperty As DependencyProperty = DependencyProperty.Register("IsHotStream", GetType(Boolean), GetType(EnergyEditor))

        ''' <summary>
        ''' A dependency property to indicate if the interface
        ''' can be modified
        ''' </summary>
        Private Shared ReadOnly IsReadOnlyProperty As DependencyProperty = DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(EnergyEditor))

        ''' <summary>
        ''' A dependency property to hold the previous unit unknown calculator
        ''' </summary>
        Private Shared ReadOnly PreviousUnknownCalculatorProperty As DependencyProperty = DependencyProperty.Register("PreviousUnknownCalculator", GetType(UnitUnknownCalculator), GetType(EnergyEditor))

        ''' <summary>
        ''' A dependency property to hold the next unit unknown calculator
        ''' </summary>
        Private Shared ReadOnly NextUnknownCalculatorProperty As DependencyProperty = DependencyProperty.Register("NextUnknownCalculator", GetType(UnitUnknownCalculator), GetType(EnergyEditor))

        ''' <summary>
        ''' A dependency property to define the temperature binder for
        ''' the temperature in
        ''' </summary>
        Private Shared ReadOnly TinTemperaturesBinderProperty As DependencyProperty = DependencyProperty.Register("TinTemperaturesBinder", GetType(TemperaturesBinder), GetType(EnergyEditor))

        ''' <summary>
        ''' A dependency property to define the temperature binder for
        ''' the temperature out
        ''' </summary>
        Private Shared ReadOnly ToutTemperaturesBinderProperty As DependencyProperty = DependencyProperty.Register("ToutTemperaturesBinder", GetType(TemperaturesBinder), GetType(EnergyEditor))

        ''' <summary>
        ''' A dependency property to define the UnitNodes manager
        ''' </summary>
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(EnergyEditor))
        ''' <summary>
        ''' A dependency property to define the unknown calculator
        ''' </summary>
        Private Shared ReadOnly UnknownCalculatorProperty As DependencyProperty = DependencyProperty.Register("UnknownCalculator", GetType(EnergyEditorCalculator), GetType(EnergyEditor))

        ''' <summary>
        ''' A dependency property to hold the calculated value 
        ''' so that it (unit unknown calculator) stays in cache.
        ''' </summary>
        Private Shared ReadOnly UnknownCalculatorHashCodeProperty As DependencyProperty = DependencyProperty.Register("UnknownCalculatorHashCode", GetType(Integer), GetType(EnergyEditor))

#End Region

#Region "Events"

        ''' <summary>
        ''' To raise when the result of the dialog has been determined 
        ''' </summary>
        Public Shadows Event [Return](ByVal sender As Object, ByVal e As ReturnEventArgs(Of ANetwork))

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Private, so instances are made only through ShowDialog. The null check comes after
        ''' InitializeComponent but before network is first used.
        ''' </summary>
        Private Sub New(ByVal energyId As Guid, ByVal network As ADesignNetwork, ByVal manager As PinchIIUnitManager)
            'This call is required by the designer.
            InitializeComponent()

            'Fetch the exchanger to edit
            If network Is Nothing Then Throw New ArgumentNullException("You have to specify a value for the network argument")
            UnitManager = manager
            ' The network is set on the calculator because the binder handlers and the OK Return
            ' argument read it from there.
            UnknownCalculator = network.FindUnknownsCalculatorByIUnitId(energyId)
            UnknownCalculator.Network = network
            ' Undefined streams get the same layout as hot ones. Only Cold gives the mirrored
            ' layout.
            If UnknownCalculator.ProcessStream.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold Then
                IsHotStream = False
            Else
                IsHotStream = True
            End If

            'Set data context for binding
            DataContext = Me

            'Add event handlers
            AddEventHandlers()

            'Initialize grid for binding controls display
            InitializeControlsGridPosition()

            'Show the energy label
            'and add an error bar
            Dim lbl As String = ""
            ' Any unit that is not an EnergyLossConnector gets the gain label here. ShowDialog
            ' picks the title by testing for EnergyGainConnector instead.
            If TypeOf UnknownCalculator.Unit Is EnergyLossConnector Then
                lbl = ResourcesUtil.GetString(STR_ENERGY_LOSS)
            Else
                lbl = ResourcesUtil.GetString(STR_ENERGY_GAIN)
            End If
            ErrorBarHoster.Children.Add(New ErrorBar(CType(network.GridValidationTool, ValidationTool), UnknownCalculator.UnitId, lbl))

            'Get the previous and next unit for this energy
            'to update Tin/Tout when a binder is set
            'and to copy the calculation information's
            Dim utility As IStreamLabelConnector = TryCast(UnknownCalculator.Unit, IStreamLabelConnector)
            _PreviousUnit = UnknownCalculator.Network.GetPreviousIUnit(utility)
            _NextUnit = UnknownCalculator.Network.GetNextIUnit(utility)

            ' An environment connector counts as no neighbour. No neighbour calculator is looked
            ' up, the binder search uses Guid.Empty, and a new binder gets Nothing as that side's
            ' unit.
            If TypeOf Me._NextUnit Is EnvironmentConnector Then
                Me._NextUnit = Nothing
            End If
            If TypeOf Me._PreviousUnit Is EnvironmentConnector Then
                Me._PreviousUnit = Nothing
            End If

            'Set the unknown calculator to each unit side-to-side with the unit we are currently editing
            'so that updating tin will also update tout for the unit already drawn (of the left) or
            'to update tout will also update tin for the following unit
            'Should we have more than one utility at this position this assignment will have no effect
            If _PreviousUnit IsNot Nothing Then
                ' Left unset when there is no neighbour, so the property stays Nothing.
                Me.PreviousUnknownCalculator = network.FindUnknownsCalculatorByIUnitId(_PreviousUnit.GUID)
            End If
            If _NextUnit IsNot Nothing Then
                Me.NextUnknownCalculator = network.FindUnknownsCalculatorByIUnitId(_NextUnit.GUID)
            End If

            'Find out if there is a temperature binder
            'Bind if we can
            Dim tmpID As Guid = Guid.Empty
            If _PreviousUnit IsNot Nothing Then tmpID = _PreviousUnit.GUID
            ' A Tin binder is keyed previous unit to this unit, within the process stream's group.
            ' With no previous unit the lookup uses Guid.Empty.
            Me.TinTemperaturesBinder = UnknownCalculator.Network.FindTemperaturesBinder(tmpID, UnknownCalculator.UnitId, UnknownCalculator.ProcessStream.StreamGroupId)
            ' Setting IsChecked to True raises Checked, which runs
            ' HandleTemperaturesBinderCheckChanged and assigns TinTemperaturesBinder from
            ' CreateNewTemperaturesBinder. That handler reads UnknownCalculator.Network and
            ' _PreviousUnit, so both must be set before this line.
            If Me.TinTemperaturesBinder IsNot Nothing Then Me.cbTinBind.IsChecked = True
            ' Reset so the previous unit's id cannot carry into the Tout lookup when there is no
            ' next unit.
            tmpID = Guid.Empty
            If _NextUnit IsNot Nothing Then tmpID = _NextUnit.GUID
            ' A Tout binder is keyed this unit to next unit, in the same stream group.
            Me.ToutTemperaturesBinder = UnknownCalculator.Network.FindTemperaturesBinder(UnknownCalculator.UnitId, tmpID, UnknownCalculator.ProcessStream.StreamGroupId)
            ' As above, this raises Checked and runs the handler for the Tout side, which reads
            ' _NextUnit.
            If Me.ToutTemperaturesBinder IsNot Nothing Then Me.cbToutBind.IsChecked = True

        End Sub

#End Region

#Region "Methods"
        Private _DisposedValue As Boolean

        ''' <summary>
        ''' Removing first keeps a repeated call from subscribing HandlePropertyChanged twice.
        ''' RemoveHandler without a matching AddHandler does nothing.
        ''' </summary>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            'Make sure handlers are not defined
            RemoveEventHandlers()

            'Add handlers
            If UnknownCalculator IsNot Nothing Then AddHandler UnknownCalculator.PropertyChanged, AddressOf HandlePropertyChanged

        End Sub

        ''' <summary>
        ''' When the parent is not a Window, this returns without closing or disposing.
        ''' </summary>
        Public Sub Close()
            Dim parentWindow As Window = TryCast(Me.Parent, Window)
            If parentWindow Is Nothing Then Exit Sub

            parentWindow.Close()

            'Dispose
            Dispose()

        End Sub

        ''' <summary>
        ''' Dispose
        ''' </summary>
        ''' <param name="disposing"></param>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)

            ' With disposing False the PropertyChanged handler stays attached. The binder
            ' properties are cleared in both cases.
            If Not Me._DisposedValue Then
                If disposing Then

                    'Remove event handlers
                    RemoveEventHandlers()
                End If

                'Dipose other disposable objects
                Me.TinTemperaturesBinder = Nothing
                Me.ToutTemperaturesBinder = Nothing
            End If
            ' Later calls skip the cleanup above.
            Me._DisposedValue = True
        End Sub

        ''' <summary>
        ''' Dispose
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Defines grid position for controls with align
        ''' </summary>
        Private Sub InitializeControlsGridPosition()

            ' A hot stream is drawn left to right: Tin on the left, Tout on the right, arrow head
            ' on the right. The Else branch mirrors every column and alignment for a cold stream.
            If Me.IsHotStream Then
                Grid.SetColumn(tbToutBound, 6)
                Grid.SetColumn(tbTinBound, 0)
                Grid.SetColumn(ToutPanel, 5)
                Grid.SetColumn(TinPanel, 1)
                Grid.SetColumn(cbTinBind, 0)
                Grid.SetColumn(cbToutBind, 5)
                tbToutBound.HorizontalAlignment = System.Windows.HorizontalAlignment.Right
                tbTinBound.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
                ' The 100 by 10 rectangle is the shaft end. Height 4 matches StreamArrow so the
                ' two lines meet.
                leftArrowHeader.Points = New PointCollection(New List(Of System.Windows.Point)(New System.Windows.Point() {New System.Windows.Point(0, 0),
                                                             New System.Windows.Point(100, 0),
                                                             New System.Windows.Point(100, 10),
                                                             New System.Windows.Point(0, 10)}))
                ' Triangle pointing right. With Stretch Fill and the 12-unit width from the XAML,
                ' only the proportions matter: 0,0 150,150 0,300 puts the tip at mid-height,
                ' scaled into 12 by 12.
                rightArrowHeader.Points = New PointCollection(New List(Of System.Windows.Point)(New System.Windows.Point() {New System.Windows.Point(0, 0),
                                                             New System.Windows.Point(150, 150),
                                                             New System.Windows.Point(0, 300),
                                                             New System.Windows.Point(0, 0)}))
                leftArrowHeader.Height = 4
                rightArrowHeader.Height = 12

            Else
                Grid.SetColumn(tbToutBound, 0)
                Grid.SetColumn(tbTinBound, 6)
                Grid.SetColumn(ToutPanel, 1)
                Grid.SetColumn(TinPanel, 5)
                Grid.SetColumn(cbTinBind, 5)
                Grid.SetColumn(cbToutBind, 0)
                tbToutBound.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
                tbTinBound.HorizontalAlignment = System.Windows.HorizontalAlignment.Right
                ' Same triangle pointing left, for a stream drawn right to left.
                leftArrowHeader.Points = New PointCollection(New List(Of System.Windows.Point)(New System.Windows.Point() {New System.Windows.Point(0, 150),
                                                             New System.Windows.Point(150, 0),
                                                             New System.Windows.Point(150, 300),
                                                             New System.Windows.Point(0, 150)}))
                rightArrowHeader.Points = New PointCollection(New List(Of System.Windows.Point)(New System.Windows.Point() {New System.Windows.Point(0, 0),
                             New System.Windows.Point(100, 0),
                             New System.Windows.Point(100, 10),
                             New System.Windows.Point(0, 10)}))
                leftArrowHeader.Height = 12
                rightArrowHeader.Height = 4
            End If

        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            'Remove event handlers
            If UnknownCalculator IsNot Nothing Then RemoveHandler UnknownCalculator.PropertyChanged, AddressOf HandlePropertyChanged
        End Sub

        ''' <summary>
        ''' Shows a window to fetch the user modifications
        ''' </summary>
        ''' <param name="unitId">The ID of the unit for which the ShowDialog() function was called</param>
        ''' <param name="network">The deisng network</param>
        ''' <returns>An UnknownCalculator</returns>
        Public Shared Function ShowDialog(ByVal unitId As Guid, ByVal network As ANetwork, ByVal unitManager As PinchIIUnitManager, ByVal isReadOnly As Boolean) As EnergyEditorCalculator

            Dim exchanger As EnergyConnector = Nothing
            network.NetworkItems.TryGetValue(unitId, exchanger)

            'Check validity of the parameters (is an exchanger)
            If exchanger Is Nothing Then Return Nothing

            'Create window
            Dim w As New NavigationWindow()
            ' CType throws InvalidCastException when network is not an ADesignNetwork. IsReadOnly
            ' is assigned after the constructor has run, so the constructor always sees it False.
            ' Either the caller's flag or a locked network makes the editor read-only.
            Dim exchEditor = New EnergyEditor(unitId, CType(network, ADesignNetwork), unitManager) With {.IsReadOnly = isReadOnly Or network.IsLocked}
            If TypeOf exchanger Is EnergyGainConnector Then
                w.Title = ResourcesUtil.GetString(STR_EDITOR_ENERGY_GAIN)
            Else
                w.Title = ResourcesUtil.GetString(STR_EDITOR_ENERGY_LOSS)
            End If
            w.Content = exchEditor
            w.ShowsNavigationUI = False
            ' MinHeight equals the starting Height, so the window can grow vertically but not
            ' shrink. Width can shrink to 650.
            w.Width = 805
            w.Height = 360
            w.MinWidth = 650
            w.MinHeight = 360
            ' Blocks until the window closes, by OK or otherwise.
            w.ShowDialog()

            'Dispose
            Dim resultCalculator = exchEditor.UnknownCalculator
            exchEditor.Dispose()
            exchEditor = Nothing

            Return resultCalculator

        End Function

        ''' <summary>
        ''' Add current exchanger informations to the clipboard (used as entry point for export)
        ''' </summary>
        Private Sub HandleCopyToClipboard(sender As Object, e As System.Windows.RoutedEventArgs)

            'Headers  
            Dim sData As String = ""
            ' Rows are tab-separated: a label, then the unit symbol and value where there is one,
            ' for example duty label, symbol, value. Labels are read in the current language.
            Dim labelUnit As String = ResourcesUtil.GetString(6102, ResourcesUtil.GetLanguage())

            sData &= labelUnit & vbTab & Me.UnknownCalculator.UnitName & Environment.NewLine
            Dim labelDuty As String = ResourcesUtil.GetString(13049, ResourcesUtil.GetLanguage())

            Dim hotstream2 As String = ResourcesUtil.GetString(13103, ResourcesUtil.GetLanguage())
            Dim coldstream2 As String = ResourcesUtil.GetString(13104, ResourcesUtil.GetLanguage())
            Dim labelName As String = ResourcesUtil.GetString(7503, ResourcesUtil.GetLanguage())

            Dim labelHotStream2 As String = ResourcesUtil.GetString(13105, ResourcesUtil.GetLanguage())
            ' The cold stream section reuses these Tin and Tout labels.
            Dim hotstream2Tin As String = ResourcesUtil.GetString(7218, ResourcesUtil.GetLanguage())
            Dim hotstream2Tout As String = ResourcesUtil.GetString(4100, ResourcesUtil.GetLanguage())
            Dim labelColdStream2 As String = ResourcesUtil.GetString(13106, ResourcesUtil.GetLanguage())
            sData &= labelDuty & vbTab & Me.UnknownCalculator.Duty.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.Duty.Value.ToString & Environment.NewLine
            ' A section is written only for a stream that GetHotStream or GetColdStream returns.
            If Me.UnknownCalculator.GetHotStream() IsNot Nothing Then
                'Export hot stream info 
                'Headers
                sData &= labelHotStream2
                sData &= Environment.NewLine
                sData &= labelUnit & vbTab & Me.UnknownCalculator.GetHotStream().Name & Environment.NewLine
                sData &= hotstream2Tin & vbTab & Me.UnknownCalculator.GetHotStream().InitialTemperature.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.GetHotStream().InitialTemperature.Value.ToString & Environment.NewLine
                sData &= hotstream2Tout & vbTab & Me.UnknownCalculator.GetHotStream().FinalTemperature.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.GetHotStream().FinalTemperature.Value.ToString & Environment.NewLine
            End If

            If Me.UnknownCalculator.GetColdStream() IsNot Nothing Then
                'Export cold stream info
                'Headers
                sData &= labelColdStream2
                sData &= Environment.NewLine
                sData &= labelUnit & vbTab & Me.UnknownCalculator.GetColdStream().Name & Environment.NewLine
                sData &= hotstream2Tin & vbTab & Me.UnknownCalculator.GetColdStream().InitialTemperature.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.GetColdStream().InitialTemperature.Value.ToString & Environment.NewLine
                sData &= hotstream2Tout & vbTab & Me.UnknownCalculator.GetColdStream().FinalTemperature.CurrentUnitSymbol & vbTab & Me.UnknownCalculator.GetColdStream().FinalTemperature.Value.ToString & Environment.NewLine
            End If

            'Put in clipboard
            System.Windows.Clipboard.SetText(sData)

        End Sub

        ''' <summary>
        ''' Add current exchanger energizer graphical object 
        ''' as a bitmap in the clipboard (used as entry point for export)
        ''' </summary>
        Private Sub HandleCopyImageToClipboard(sender As Object, e As System.Windows.RoutedEventArgs)

            'Change background to white
            Dim oldBackground As System.Windows.Media.Brush = Me.MiddleGrid.Background.Clone
            ' White is set only for the copy so the image does not show the window background. The
            ' old brush is restored right after.
            Me.MiddleGrid.Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))

            'Escape and proceed with copy
            GalviNor.Util.Form.ClipBoardHelper.CopyFrameworkElementToClipboard(Me.MiddleGrid)

            'Put back unit background properly
            Me.MiddleGrid.Background = oldBackground

        End Sub

        ''' <summary>
        ''' Clean the dictionnary and close the window
        ''' </summary>
        Private Sub HandleOKClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

            'Set focus to fire possible binding update. It is not always the case anymore
            Dim btn As System.Windows.Controls.Button = TryCast(sender, System.Windows.Controls.Button)
            ' Moving focus to the button makes a focused text box lose focus, so a binding that
            ' updates its source on lost focus writes the typed value before Return is raised.
            If btn IsNot Nothing Then btn.Focus()

            'Fire event
            RaiseEvent [Return](Me, New ReturnEventArgs(Of ANetwork)(UnknownCalculator.Network))
            ' Return is raised before Close, so its handlers run while the editor is still open.
            Close()
        End Sub

        ''' <summary>
        ''' Handle property changed for unit calculator 
        ''' to evaluate the hash code 
        ''' that stabilize the unknown calculator 
        ''' in cache and make him valid
        ''' </summary>
        Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            ' Each property change stores the calculator's current hash code in a dependency
            ' property on this editor.
            UnknownCalculatorHashCode = UnknownCalculator.GetHashCode()
        End Sub

        ''' <summary>
        ''' Handles the creation or destruction of the temperature binder
        ''' when the associated checkBox is checked or unchecked
        ''' </summary>
        Private Sub HandleTemperaturesBinderCheckChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            Dim unitType As Stream.HotColdOrUndefined

            ' The binder type follows the unit kind, not the process stream. A gain binds as Cold;
            ' anything else binds as Hot.
            If TypeOf Me.UnknownCalculator.Unit Is EnergyGainConnector Then
                unitType = Stream.HotColdOrUndefined.Cold
            Else
                unitType = Stream.HotColdOrUndefined.Hot
            End If

            'Create or remove a temperatureBinder
            If sender.Equals(cbToutBind) Then
                If cbToutBind.IsChecked Then
                    ' Binds this unit to the next one with BindFromUnit1, unit 1 being the unit
                    ' edited here. _NextUnit is Nothing when there is no neighbour or it is an
                    ' environment connector.
                    Me.ToutTemperaturesBinder = UnknownCalculator.Network.CreateNewTemperaturesBinder(UnknownCalculator.Unit, _NextUnit, unitType, TemperaturesBinder.BindDirection.BindFromUnit1, UnknownCalculator.ProcessStream.StreamGroupId)
                Else
                    ' Unchecking removes the binder from the network. Dispose only clears the
                    ' property, so a binder left checked stays in Network.TemperaturesBinders
                    ' after the dialog closes.
                    UnknownCalculator.Network.TemperaturesBinders.Remove(Me.ToutTemperaturesBinder)
                    Me.ToutTemperaturesBinder = Nothing
                End If
            ElseIf sender.Equals(cbTinBind) Then
                If cbTinBind.IsChecked Then
                    ' Binds the previous unit to this one with BindFromUnit2, unit 2 being the
                    ' unit edited here.
                    Me.TinTemperaturesBinder = UnknownCalculator.Network.CreateNewTemperaturesBinder(_PreviousUnit, UnknownCalculator.Unit, unitType, TemperaturesBinder.BindDirection.BindFromUnit2, Me.UnknownCalculator.ProcessStream.StreamGroupId)
                Else
                    UnknownCalculator.Network.TemperaturesBinders.Remove(Me.TinTemperaturesBinder)
                    Me.TinTemperaturesBinder = Nothing
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handle got focus on textBox to select all
        ''' </summary>
        Private Sub HandleTextBoxFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim ctrl As System.Windows.Controls.TextBox = TryCast(sender, Global.System.Windows.Controls.TextBox)
            If ctrl Is Nothing Then Exit Sub

            ctrl.SelectAll()
        End Sub

#End Region

    End Class

End Namespace
