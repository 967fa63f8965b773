' Hosts a WPF page that edits one heat exchanger of a design network, shown modally through the
' shared ShowDialog function, which places the page in a NavigationWindow and returns the page's
' ExchangerEditorCalculator once the window closes. The constructor looks up the exchanger's
' calculator by id, finds the units before and after it on its hot and cold streams, fetches their
' calculators, and reads any temperature binders already linking the exchanger to those neighbours
' so it can tick the matching check boxes. All of this state lives in dependency properties, and
' the page is its own DataContext, so the markup binds straight to it. While the page is open, the
' calculator's PropertyChanged refreshes a hash-code property, the four bind check boxes add or
' remove binders in the network, and OK raises Return and closes the host window. ShowDialog
' disposes the page afterwards, which detaches the handler and drops the binder references.
Imports System.Windows
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.ExchangerEditor
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.ErrorViews
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.LanguageResources.LanguageSelection
Imports GalviNor.Integration.LanguageResources
Imports System.Windows.Navigation
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm

Namespace HeatExchange.PinchII.ExchangerEditor
    Partial Public Class ExchangerEditor
        Inherits PageFunction(Of ANetwork)
        Implements INetworkView

#Region "Members"
        ''' <summary>
        ''' Guards Dispose so the cleanup body runs only on the first call.
        ''' </summary>
        Dim _DisposedValue As Boolean
        ''' <summary>
        ''' Neighbouring units of the exchanger on the cold and hot streams. They are Nothing when
        ''' the neighbour is missing or is an EnvironmentConnector, and they serve both to find
        ''' neighbour calculators and as endpoints when a new temperature binder is created.
        ''' </summary>
        Private _PreviousColdUnit As IUnit
        Private _PreviousHotUnit As IUnit
        Private _NextColdUnit As IUnit
        Private _NextHotUnit As IUnit
        ''' <summary>
        ''' Resource ids passed to GetString: the first supplies the dialog title, the second the
        ''' label handed to the ErrorBar.
        ''' </summary>
        Private Const STR_EDITOR_EXCHANGER As Integer = 14036
        Private Const STR_PROCESS_EXCHANGER As Integer = 13100
#End Region

#Region "Dependency Properties"

        ''' <summary>
        ''' None of these registrations supplies metadata, so each property starts at its type's
        ''' default: Nothing for the calculators, binders and manager, False for IsReadOnly and 0
        ''' for the hash code.
        ''' </summary>
        Private Shared ReadOnly ColdPreviousUnknownCalculatorProperty As DependencyProperty =
            DependencyProperty.Register("ColdPreviousUnknownCalculator",
            GetType(UnitUnknownCalculator),
            GetType(ExchangerEditor))

        Private Shared ReadOnly ColdNextUnknownCalculatorProperty As DependencyProperty =
            DependencyProperty.Register("ColdNextUnknownCalculator",
            GetType(UnitUnknownCalculator),
            GetType(ExchangerEditor))

        Private Shared ReadOnly ColdTinTemperaturesBinderProperty As DependencyProperty =
            DependencyProperty.Register("ColdTinTemperaturesBinder",
            GetType(TemperaturesBinder),
            GetType(ExchangerEditor))

        Private Shared ReadOnly ColdToutTemperaturesBinderProperty As DependencyProperty =
            DependencyProperty.Register("ColdToutTemperaturesBinder",
            GetType(TemperaturesBinder),
            GetType(ExchangerEditor))

        Private Shared ReadOnly HotPreviousUnknownCalculatorProperty As DependencyProperty =
            DependencyProperty.Register("HotPreviousUnknownCalculator",
            GetType(UnitUnknownCalculator),
            GetType(ExchangerEditor))

        Private Shared ReadOnly HotNextUnknownCalculatorProperty As DependencyProperty =
            DependencyProperty.Register("HotNextUnknownCalculator",
            GetType(UnitUnknownCalculator),
            GetType(ExchangerEditor))

        Private Shared ReadOnly HotTinTemperaturesBinderProperty As DependencyProperty =
            DependencyProperty.Register("HotTinTemperaturesBinder",
            GetType(TemperaturesBinder),
            GetType(ExchangerEditor))

        Private Shared ReadOnly HotToutTemperaturesBinderProperty As DependencyProperty =
            DependencyProperty.Register("HotToutTemperaturesBinder",
            GetType(TemperaturesBinder),
            GetType(ExchangerEditor))

        ''' <summary>
        ''' Set once by ShowDialog from its own flag combined with the network lock.
        ''' </summary>
        Private Shared ReadOnly IsReadOnlyProperty As DependencyProperty =
            DependencyProperty.Register("IsReadOnly",
            GetType(Boolean),
            GetType(ExchangerEditor))

        Private Shared ReadOnly UnitManagerProperty As DependencyProperty =
            DependencyProperty.Register("UnitManager",
            GetType(PinchIIUnitManager),
            GetType(ExchangerEditor))

        ''' <summary>
        ''' Calculator for the exchanger being edited. Every handler and the copy routines read from
        ''' it, and ShowDialog returns it.
        ''' </summary>
        Private Shared ReadOnly UnknownCalculatorProperty As DependencyProperty =
            DependencyProperty.Register("UnknownCalculator",
            GetType(ExchangerEditorCalculator),
            GetType(ExchangerEditor))

        ''' <summary>
        ''' Rewritten by HandlePropertyChanged on each calculator change, so anything bound to it is
        ''' notified whenever the stored value differs from the previous one.
        ''' </summary>
        Private Shared ReadOnly UnknownCalculatorHashCodeProperty As DependencyProperty =
            DependencyProperty.Register("UnknownCalculatorHashCode",
            GetType(Integer),
            GetType(ExchangerEditor))

#End Region

#Region "Properties"

        Private Property ColdPreviousUnknownCalculator As UnitUnknownCalculator
            Get
                Return DirectCast(GetValue(ColdPreviousUnknownCalculatorProperty), UnitUnknownCalculator)
            End Get
            Set(ByVal value As UnitUnknownCalculator)
                SetValue(ColdPreviousUnknownCalculatorProperty, value)
            End Set
        End Property

        Private Property ColdNextUnknownCalculator As UnitUnknownCalculator
            Get
                Return DirectCast(GetValue(ColdNextUnknownCalculatorProperty), UnitUnknownCalculator)
            End Get
            Set(ByVal value As UnitUnknownCalculator)
                SetValue(ColdNextUnknownCalculatorProperty, value)
            End Set
        End Property

        Private Property ColdTinTemperaturesBinder As TemperaturesBinder
            Get
                Return DirectCast(GetValue(ColdTinTemperaturesBinderProperty), TemperaturesBinder)
            End Get
            Set(ByVal value As TemperaturesBinder)
                SetValue(ColdTinTemperaturesBinderProperty, value)
            End Set
        End Property

        Private Property ColdToutTemperaturesBinder As TemperaturesBinder
            Get
                Return DirectCast(GetValue(ColdToutTemperaturesBinderProperty), TemperaturesBinder)
            End Get
            Set(ByVal value As TemperaturesBinder)
                SetValue(ColdToutTemperaturesBinderProperty, value)
            End Set
        End Property

        Private Property HotPreviousUnknownCalculator As UnitUnknownCalculator
            Get
                Return DirectCast(GetValue(HotPreviousUnknownCalculatorProperty), UnitUnknownCalculator)
            End Get
            Set(ByVal value As UnitUnknownCalculator)
                SetValue(HotPreviousUnknownCalculatorProperty, value)
            End Set
        End Property

        Private Property HotNextUnknownCalculator As UnitUnknownCalculator
            Get
                Return DirectCast(GetValue(HotNextUnknownCalculatorProperty), UnitUnknownCalculator)
            End Get
            Set(ByVal value As UnitUnknownCalculator)
                SetValue(HotNextUnknownCalculatorProperty, value)
            End Set
        End Property

        Private Property HotTinTemperaturesBinder As TemperaturesBinder
            Get
                Return DirectCast(GetValue(HotTinTemperaturesBinderProperty), TemperaturesBinder)
            End Get
            Set(ByVal value As TemperaturesBinder)
                SetValue(HotTinTemperaturesBinderProperty, value)
            End Set
        End Property

        Private Property HotToutTemperaturesBinder As TemperaturesBinder
            Get
                Return DirectCast(GetValue(HotToutTemperaturesBinderProperty), TemperaturesBinder)
            End Get
            Set(ByVal value As TemperaturesBinder)
                SetValue(HotToutTemperaturesBinderProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' The only public property. It is assigned through the object initializer in ShowDialog
        ''' after the constructor has run.
        ''' </summary>
        Public Property IsReadOnly As Boolean
            Get
                Return CBool(GetValue(IsReadOnlyProperty))
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        Private Property UnknownCalculator As ExchangerEditorCalculator
            Get
                Return DirectCast(GetValue(UnknownCalculatorProperty), ExchangerEditorCalculator)
            End Get
            Set(ByVal value As ExchangerEditorCalculator)
                SetValue(UnknownCalculatorProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the last value of UnknownCalculator.GetHashCode(); it is not used as an identity
        ''' check anywhere in this class.
        ''' </summary>
        Private Property UnknownCalculatorHashCode As Integer
            Get
                Return CInt(GetValue(UnknownCalculatorHashCodeProperty))
            End Get
            Set(ByVal value As Integer)
                SetValue(UnknownCalculatorHashCodeProperty, value)
            End Set
        End Property

        Private Property UnitManager As PinchIIUnitManager
            Get
                Return DirectCast(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(ByVal value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property

#End Region

#Region "Constructor"
        ''' <summary>
        ''' Private, so pages are only created through ShowDialog. Each step below depends on the
        ''' one before it: the calculator must exist before it is wired to the network, the network
        ''' before the neighbour lookups, and the neighbours before the binder lookups.
        ''' </summary>
        Private Sub New(ByVal exchangerId As Guid, ByVal network As ADesignNetwork, ByVal unitManager As PinchIIUnitManager)

            ' Runs first so that the named elements used below (ErrorBarHoster and the four bind
            ' check boxes) exist.
            Me.InitializeComponent()
            ' Because this check follows InitializeComponent, a Nothing network still gets its
            ' markup built before the exception is thrown.
            If network Is Nothing Then Throw New ArgumentNullException("You have to specify a value for the network argument")
            Me.UnitManager = unitManager
            ' The exchanger's own calculator is looked up by the unit id, then given the network
            ' so that later calls can reach the network through UnknownCalculator.Network.
            Me.UnknownCalculator = network.FindUnknownsCalculatorByIUnitId(exchangerId)
            Me.UnknownCalculator.Network = network
            ' Makes the page the binding source, so the markup resolves paths such as
            ' UnknownCalculator or HotTinTemperaturesBinder against the properties of this class.
            Me.DataContext = Me
            'REM Create The Error Bar and add it
            Me.ErrorBarHoster.Children.Add(
                New ErrorBar(network.GridValidationTool, Me.UnknownCalculator.UnitId,
                    GetString(STR_PROCESS_EXCHANGER, LanguageSelection.Current)))

            ' Needs UnknownCalculator to be set already, because both the add and the remove calls
            ' dereference it.
            Me.AddEventHandlers()

            'Recuperer les IUnits precedent et suivant l'echangeur
            Dim connector As ExchangerConnector = DirectCast(Me.UnknownCalculator.Network.FindStreamLabelConnectorByStream(Me.UnknownCalculator.HotStreamId), ExchangerConnector)
            ' Each stream's neighbours are found through that stream's label connector. The
            ' DirectCast throws if the connector found is not an ExchangerConnector.
            Me._PreviousHotUnit = Me.UnknownCalculator.Network.GetPreviousIUnit(connector)
            Me._NextHotUnit = Me.UnknownCalculator.Network.GetNextIUnit(connector)

            connector = DirectCast(Me.UnknownCalculator.Network.FindStreamLabelConnectorByStream(Me.UnknownCalculator.ColdStreamId), ExchangerConnector)
            Me._PreviousColdUnit = Me.UnknownCalculator.Network.GetPreviousIUnit(connector)
            Me._NextColdUnit = Me.UnknownCalculator.Network.GetNextIUnit(connector)


            ' Environment connectors count as having no neighbour, so they receive no neighbour
            ' calculator and the binder lookups below pass the default Guid for that side.
            If TypeOf Me._NextHotUnit Is EnvironmentConnector Then Me._NextHotUnit = Nothing
            If TypeOf Me._PreviousHotUnit Is EnvironmentConnector Then Me._PreviousHotUnit = Nothing
            If TypeOf Me._NextColdUnit Is EnvironmentConnector Then Me._NextColdUnit = Nothing
            If TypeOf Me._PreviousColdUnit Is EnvironmentConnector Then Me._PreviousColdUnit = Nothing
            ' A neighbour calculator is only fetched when a real neighbour exists; otherwise the
            ' property keeps its default of Nothing.
            If Me._PreviousColdUnit IsNot Nothing Then Me.ColdPreviousUnknownCalculator = network.FindUnknownsCalculatorByIUnitId(Me._PreviousColdUnit.GUID)
            If Me._NextColdUnit IsNot Nothing Then Me.ColdNextUnknownCalculator = network.FindUnknownsCalculatorByIUnitId(Me._NextColdUnit.GUID)
            If Me._PreviousHotUnit IsNot Nothing Then Me.HotPreviousUnknownCalculator = network.FindUnknownsCalculatorByIUnitId(Me._PreviousHotUnit.GUID)
            If Me._NextHotUnit IsNot Nothing Then Me.HotNextUnknownCalculator = network.FindUnknownsCalculatorByIUnitId(Me._NextHotUnit.GUID)


            ' Nothing gives Guid its default value. The variable is reset before each of the four
            ' lookups so that one stream's neighbour id cannot leak into the next lookup.
            Dim id As Guid = Nothing

            'HotTin
            If Me._PreviousHotUnit IsNot Nothing Then
                id = Me._PreviousHotUnit.GUID
            End If
            ' Inlet binders are looked up as (previous unit, this unit) and outlet binders as
            ' (this unit, next unit), always within the stream's group. Finding one ticks its
            ' check box, which mirrors the state the check-changed handler would create.
            Me.HotTinTemperaturesBinder = Me.UnknownCalculator.Network.FindTemperaturesBinder(id, Me.UnknownCalculator.UnitId, Me.UnknownCalculator.HotStream.StreamGroupId)
            If Me.HotTinTemperaturesBinder IsNot Nothing Then Me.cbHotTinBind.IsChecked = True

            'HotTout
            id = Nothing
            If Me._NextHotUnit IsNot Nothing Then
                id = Me._NextHotUnit.GUID
            End If
            ' The outlet lookup swaps the argument order: the exchanger comes first and the next
            ' unit second.
            Me.HotToutTemperaturesBinder = Me.UnknownCalculator.Network.FindTemperaturesBinder(Me.UnknownCalculator.UnitId, id, Me.UnknownCalculator.HotStream.StreamGroupId)
            If Me.HotToutTemperaturesBinder IsNot Nothing Then Me.cbHotToutBind.IsChecked = True

            'ColdTin
            id = Nothing
            If Me._PreviousColdUnit IsNot Nothing Then
                id = Me._PreviousColdUnit.GUID
            End If
            ' The cold-side lookups repeat the hot-side pattern, using the cold stream's group id.
            Me.ColdTinTemperaturesBinder = Me.UnknownCalculator.Network.FindTemperaturesBinder(id, Me.UnknownCalculator.UnitId, Me.UnknownCalculator.ColdStream.StreamGroupId)
            If Me.ColdTinTemperaturesBinder IsNot Nothing Then Me.cbColdTinBind.IsChecked = True

            'ColdTout
            id = Nothing
            If Me._NextColdUnit IsNot Nothing Then
                id = Me._NextColdUnit.GUID
            End If
            ' When no binder is found, the property stays Nothing and the check box is left as the
            ' markup set it.
            Me.ColdToutTemperaturesBinder = Me.UnknownCalculator.Network.FindTemperaturesBinder(Me.UnknownCalculator.UnitId, id, Me.UnknownCalculator.ColdStream.StreamGroupId)
            If Me.ColdToutTemperaturesBinder IsNot Nothing Then Me.cbColdToutBind.IsChecked = True

        End Sub
#End Region

#Region "Events Handling"


        ''' <summary>
        ''' Declared Shadows, so it hides PageFunction's own Return event; HandleOKClick raises this
        ''' event, passing the network, just before it closes the window.
        ''' </summary>
        Public Shadows Event [Return](ByVal sender As Object, ByVal e As ReturnEventArgs(Of ANetwork))

        ''' <summary>
        ''' Calls RemoveEventHandlers first so that a repeated call cannot subscribe
        ''' HandlePropertyChanged twice; removing a handler that was never attached does nothing.
        ''' </summary>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            Me.RemoveEventHandlers()
            AddHandler Me.UnknownCalculator.PropertyChanged, AddressOf Me.HandlePropertyChanged
        End Sub

        ''' <summary>
        ''' Closes the host only when the page's Parent is a Window, which includes a
        ''' NavigationWindow. Under any other parent the call returns without effect.
        ''' </summary>
        Private Sub Close()
            Dim parentWindow As Window = TryCast(
                Me.Parent, Window)
            If parentWindow Is Nothing Then Exit Sub
            parentWindow.Close()
        End Sub

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)

            ' The handler is detached only on an explicit Dispose. The binder properties are
            ' cleared either way, but only on this page: the binders stay in the network's
            ' TemperaturesBinders list.
            If Not Me._DisposedValue Then
                If disposing Then
                    Me.RemoveEventHandlers()
                End If
                ' The four binder properties are reset to Nothing here.
                Me.HotTinTemperaturesBinder = Nothing
                Me.HotToutTemperaturesBinder = Nothing
                Me.ColdTinTemperaturesBinder = Nothing
                Me.ColdToutTemperaturesBinder = Nothing
            End If
            ' Set outside the If, so a second call finds it True and skips all cleanup.
            Me._DisposedValue = True

        End Sub

        ''' <summary>
        ''' ShowDialog calls this once the window has closed; SuppressFinalize follows because the
        ''' cleanup has already run.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose

            Dispose(True)
            GC.SuppressFinalize(Me)

        End Sub

        ''' <summary>
        ''' Needs UnknownCalculator to be non-Nothing, so it depends on the constructor having
        ''' assigned it before AddEventHandlers or Dispose runs.
        ''' </summary>
        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            RemoveHandler Me.UnknownCalculator.PropertyChanged, AddressOf Me.HandlePropertyChanged
        End Sub
#End Region

#Region "Methods"

        'this is the shortcut method
        Public Overloads Shared Function ShowDialog(
                ByVal unitId As Guid,
                ByVal network As ANetwork,
                ByVal unitManager As PinchIIUnitManager,
                ByVal isReadOnly As Boolean
                ) As ExchangerEditorCalculator

            'initialize our dialog
            Dim editorDialog As New NavigationWindow
            'create our navigation page
            Dim editorPage As New ExchangerEditor(unitId, DirectCast(network, ADesignNetwork), unitManager) With {.IsReadOnly = isReadOnly Or network.IsLocked}

            ' The page above was built with IsReadOnly = isReadOnly Or network.IsLocked, where Or
            ' evaluates both operands: with isReadOnly False and IsLocked True the page opens
            ' read-only. Its network argument is DirectCast to ADesignNetwork, so any other
            ' ANetwork throws there.
            Dim nameUname As String = GetString(
                STR_EDITOR_EXCHANGER, LanguageSelection.Current)
            'set our page's title to the dialog title
            editorDialog.Title = nameUname
            'set dialogs content to the page, just like a frame
            editorDialog.Content = editorPage
            'make our dialog  act more like a dialog and less like a window
            editorDialog.ShowsNavigationUI = False
            ' Setting the minimum size equal to the starting size means the dialog can grow from
            ' 855 by 520 but never shrink below it.
            editorDialog.Width = 855
            editorDialog.Height = 520
            ' The minimum size is copied from the values just assigned.
            editorDialog.MinWidth = editorDialog.Width
            editorDialog.MinHeight = editorDialog.Height

            'Run synchronously and get the result
            editorDialog.ShowDialog()
            ' Read only after ShowDialog returns, that is, after the window has closed, and read
            ' before Dispose so the calculator reference is captured first.
            Dim result As ExchangerEditorCalculator = editorPage.UnknownCalculator
            'Clean up
            editorPage.Dispose()
            ' Clearing the local variable has no effect on the result already captured.
            editorPage = Nothing
            Return result
        End Function

#End Region

#Region "EventHandlers"

        ''' <summary>
        ''' Builds tab-separated text. The first line is label, tab, unit name; each measured value
        ''' becomes label, tab, unit symbol, tab, value. A duty of 250 in kW, for example, gives the
        ''' duty label, a tab, "kW", a tab and "250". Labels come from GetString with GetLanguage().
        ''' </summary>
        Private Sub HandleCopyToClipboard(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
            Dim clipText = ""
            Dim nameTag = GetString(6102, GetLanguage())
            Dim dutyTag = GetString(13049, GetLanguage())
            Dim areaTag = GetString(13103, GetLanguage())
            Dim UTag = GetString(13104, GetLanguage())
            Dim lmtdTag = GetString(7503, GetLanguage())
            Dim proSideTag = GetString(13105, GetLanguage())
            Dim tinTag = GetString(7218, GetLanguage())
            Dim toutTag = GetString(4100, GetLanguage())
            Dim utilSideTag = GetString(13106, GetLanguage())
            ' Each line is followed by Environment.NewLine, including the last one, so the text
            ' ends with a line break.
            clipText = clipText & nameTag & vbTab + Me.UnknownCalculator.UnitName
            clipText = clipText + Environment.NewLine
            ' Each value uses CurrentUnitSymbol together with Value.ToString(), so the copied
            ' numbers follow the quantity's current unit and the current culture's number format.
            clipText = clipText & dutyTag + vbTab + Me.UnknownCalculator.Duty.CurrentUnitSymbol + vbTab + Me.UnknownCalculator.Duty.Value.ToString()
            clipText = clipText + Environment.NewLine
            clipText = clipText & areaTag + vbTab + Me.UnknownCalculator.Area.CurrentUnitSymbol + vbTab + Me.UnknownCalculator.Area.Value.ToString()
            clipText = clipText + Environment.NewLine
            clipText = clipText & UTag + vbTab + Me.UnknownCalculator.U.CurrentUnitSymbol + vbTab + Me.UnknownCalculator.U.Value.ToString()
            clipText = clipText + Environment.NewLine
            clipText = clipText & lmtdTag + vbTab + Me.UnknownCalculator.Lmtd.CurrentUnitSymbol + vbTab + Me.UnknownCalculator.Lmtd.Value.ToString()
            clipText = clipText + Environment.NewLine
            ' The hot stream's block sits under the label from resource 13105 and the cold
            ' stream's block under the label from 13106. Each block repeats the name label
            ' followed by the inlet and outlet temperatures.
            clipText = clipText & proSideTag
            clipText = clipText + Environment.NewLine
            clipText = clipText & nameTag + vbTab + Me.UnknownCalculator.HotStream.Name
            clipText = clipText + Environment.NewLine
            clipText = clipText & tinTag + vbTab + Me.UnknownCalculator.HotTin.CurrentUnitSymbol + vbTab + Me.UnknownCalculator.HotTin.Value.ToString()
            clipText = clipText + Environment.NewLine
            clipText = clipText & toutTag + vbTab + Me.UnknownCalculator.HotTout.CurrentUnitSymbol + vbTab + Me.UnknownCalculator.HotTout.Value.ToString()
            clipText = clipText + Environment.NewLine
            clipText = clipText & utilSideTag
            clipText = clipText + Environment.NewLine
            clipText = clipText & nameTag + vbTab + Me.UnknownCalculator.ColdStream.Name
            clipText = clipText + Environment.NewLine
            clipText = clipText & tinTag + vbTab + Me.UnknownCalculator.ColdTin.CurrentUnitSymbol + vbTab + Me.UnknownCalculator.ColdTin.Value.ToString()
            clipText = clipText + Environment.NewLine
            clipText = clipText & toutTag + vbTab + Me.UnknownCalculator.ColdTout.CurrentUnitSymbol + vbTab + Me.UnknownCalculator.ColdTout.Value.ToString()
            clipText = clipText + Environment.NewLine
            ' Replaces whatever text was on the system clipboard.
            System.Windows.Clipboard.SetText(clipText)
        End Sub

        ''' <summary>
        ''' Temporarily paints MainGrid white so the copied image has a solid backdrop, then puts
        ''' back a clone of the original brush.
        ''' </summary>
        Private Sub HandleCopyImageToClipboard(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
            Dim oldbg = Me.MainGrid.Background.Clone
            ' The white brush is applied before the copy helper is called, so the capture includes
            ' it.
            Me.MainGrid.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))

            GalviNor.Util.Form.ClipBoardHelper.CopyFrameworkElementToClipboard(Me.MainGrid)
            ' Restores the clone taken before the change, not the original brush object.
            Me.MainGrid.Background = oldbg
        End Sub

        ''' <summary>
        ''' The sequence is: focus the button, raise Return, close the host window.
        ''' </summary>
        Private Sub HandleOKClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
            Dim p As System.Windows.Controls.Button = TryCast(sender, System.Windows.Controls.Button)
            ' Moving focus to the button takes it away from any text box being edited, which lets
            ' a binding that updates on LostFocus push its value into the calculator before the
            ' network is returned.
            If p IsNot Nothing Then p.Focus()
            ' Return carries the network reached through the calculator, the same network the
            ' binders were added to or removed from.
            RaiseEvent [Return](Me, New ReturnEventArgs(Of ANetwork)(Me.UnknownCalculator.Network))
            Me.Close()
        End Sub

        ''' <summary>
        ''' Runs for any property change on the calculator, whatever its name, and simply stores the
        ''' calculator's current hash code.
        ''' </summary>
        Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
            Me.UnknownCalculatorHashCode = Me.UnknownCalculator.GetHashCode()
        End Sub

        ''' <summary>
        ''' Shared by the four bind check boxes: the sender decides which stream end is handled.
        ''' Checking creates a binder in the network and keeps it; unchecking removes the kept
        ''' binder from the network's list and clears it.
        ''' </summary>
        Private Sub HandleTemperaturesBinderCheckChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ' An inlet binder runs from the previous unit to the exchanger with BindFromUnit2; an
            ' outlet binder runs from the exchanger to the next unit with BindFromUnit1. In both
            ' cases the direction names the argument position that holds the exchanger itself.
            If sender.Equals(Me.cbHotTinBind) Then
                If Me.cbHotTinBind.IsChecked Then
                    ' The previous or next unit passed here is Nothing whenever the constructor
                    ' found no neighbour or an environment connector.
                    Me.HotTinTemperaturesBinder = Me.UnknownCalculator.Network.CreateNewTemperaturesBinder(Me._PreviousHotUnit, Me.UnknownCalculator.Unit, Stream.HotColdOrUndefined.Hot, TemperaturesBinder.BindDirection.BindFromUnit2, Me.UnknownCalculator.HotStream.StreamGroupId)
                Else
                    ' Removes the binder currently held; unchecking relies on the box having been
                    ' checked first, either by the constructor or by this handler.
                    Me.UnknownCalculator.Network.TemperaturesBinders.Remove(Me.HotTinTemperaturesBinder)
                    Me.HotTinTemperaturesBinder = Nothing
                End If
            ElseIf sender.Equals(Me.cbHotToutBind) Then
                If Me.cbHotToutBind.IsChecked Then
                    ' For the outlet, the exchanger is unit 1 and the next hot unit is unit 2.
                    Me.HotToutTemperaturesBinder = Me.UnknownCalculator.Network.CreateNewTemperaturesBinder(Me.UnknownCalculator.Unit, Me._NextHotUnit, Stream.HotColdOrUndefined.Hot, TemperaturesBinder.BindDirection.BindFromUnit1, Me.UnknownCalculator.HotStream.StreamGroupId)
                Else
                    Me.UnknownCalculator.Network.TemperaturesBinders.Remove(Me.HotToutTemperaturesBinder)
                    Me.HotToutTemperaturesBinder = Nothing
                End If
            ElseIf sender.Equals(Me.cbColdTinBind) Then
                If Me.cbColdTinBind.IsChecked Then
                    Me.ColdTinTemperaturesBinder = Me.UnknownCalculator.Network.CreateNewTemperaturesBinder(Me._PreviousColdUnit, Me.UnknownCalculator.Unit, Stream.HotColdOrUndefined.Cold, TemperaturesBinder.BindDirection.BindFromUnit2, Me.UnknownCalculator.ColdStream.StreamGroupId)
                Else
                    Me.UnknownCalculator.Network.TemperaturesBinders.Remove(Me.ColdTinTemperaturesBinder)
                    Me.ColdTinTemperaturesBinder = Nothing
                End If
            ElseIf sender.Equals(Me.cbColdToutBind) Then
                If Me.cbColdToutBind.IsChecked Then
                    Me.ColdToutTemperaturesBinder = Me.UnknownCalculator.Network.CreateNewTemperaturesBinder(Me.UnknownCalculator.Unit, Me._NextColdUnit, Stream.HotColdOrUndefined.Cold, TemperaturesBinder.BindDirection.BindFromUnit1, Me.UnknownCalculator.ColdStream.StreamGroupId)
                Else
                    Me.UnknownCalculator.Network.TemperaturesBinders.Remove(Me.ColdToutTemperaturesBinder)
                    Me.ColdToutTemperaturesBinder = Nothing
                End If
            End If
        End Sub

        ''' <summary>
        ''' Selecting the whole text on focus lets typing replace the current value instead of
        ''' inserting into it; senders that are not TextBoxes are ignored.
        ''' </summary>
        Private Sub HandleTextBoxFocus(ByVal sender As Object, ByVal e As EventArgs)
            Dim tbox As System.Windows.Controls.TextBox = TryCast(sender, System.Windows.Controls.TextBox)
            If tbox Is Nothing Then Exit Sub
            tbox.SelectAll()
        End Sub
#End Region

    End Class
End Namespace
