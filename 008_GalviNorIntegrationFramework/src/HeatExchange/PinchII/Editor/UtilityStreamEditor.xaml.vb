' Opens a modal editor on a utility stream that works on a clone, so the caller's object changes
' only on OK. ShowDialog builds the editor in a new NavigationWindow, blocks until it closes,
' disposes it and returns the same instance it was given. OK copies the clone onto the original
' and is enabled only while the clone returns empty text for its Tout, Tin, Htc and CostIndex
' items. Cancel copies the original back over the clone. A popup can host a default-utility table
' built on the clone, and the popup's close handler disposes any table it holds.
Imports System.Windows
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm

Namespace HeatExchange.PinchII.Editor

    Partial Public Class UtilityStreamEditor
        Inherits System.Windows.Navigation.PageFunction(Of Model.StreamGroup)
        Implements NetworkForm.INetworkView
        Implements IDisposable

#Region "Members"

        ''' <summary>
        ''' Set on the first Dispose call so that later calls return at once.
        ''' </summary>
        Private _DisposedValue As Boolean
        Private _IsCalculatingUnknown As Boolean = False
        Private _Network As Model.ANetwork
        ''' <summary>
        ''' The caller's object, left untouched until OK copies the edited clone onto it.
        ''' </summary>
        Private _UtilityStreamOriginal As UtilityStream

        Private Const STR_UTILITY_STREAM_EDITOR As Integer = 14141
        Private Const STR_UTILITY_STREAM As Integer = 14140

        Private Const PROPERTY_COST_INDEX As String = "CostIndex"
        Private Const PROPERTY_HTC As String = "Htc"
        Private Const PROPERTY_TIN As String = "Tin"
        Private Const PROPERTY_TOUT As String = "Tout"

        Private Shared ReadOnly IsReadOnlyProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("IsReadOnly", GetType(System.Boolean), GetType(UtilityStreamEditor))
        ''' <summary>
        ''' The clone that the bindings and the default-utility table edit.
        ''' </summary>
        Private Shared ReadOnly UtilityStreamCopyProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("UtilityStreamCopy", GetType(UtilityStream), GetType(UtilityStreamEditor))
        Private Shared ReadOnly UnitManagerProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(UtilityStreamEditor))

#End Region

#Region "Properties"

        Public Property IsReadOnly As Boolean
            Get
                Return CType(GetValue(IsReadOnlyProperty), Boolean)
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        Private Property UtilityStreamCopy As UtilityStream
            Get
                Return CType(GetValue(UtilityStreamCopyProperty), UtilityStream)
            End Get
            Set(value As UtilityStream)
                SetValue(UtilityStreamCopyProperty, value)
            End Set
        End Property

        Private Property UnitManager As PinchIIUnitManager
            Get
                Return CType(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(ByVal value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' utilityStream and unitManager must be non-null; network is kept for the default-utility
        ''' table, which reads it as an ADesignNetwork.
        ''' </summary>
        Private Sub New(ByVal utilityStream As UtilityStream, ByVal network As ANetwork, ByVal unitManager As PinchIIUnitManager)
            If utilityStream Is Nothing Then Throw New ArgumentNullException()
            If unitManager Is Nothing Then Throw New ArgumentNullException()
            InitializeComponent()
            DataContext = Me
            _UtilityStreamOriginal = utilityStream
            ' Because editing happens on this clone, closing the window by any route other than OK
            ' leaves the original as it was.
            UtilityStreamCopy = CType(_UtilityStreamOriginal.Clone, UtilityStream)
            Me.UnitManager = unitManager
            _Network = network
            Me.AddEventHandlers()
        End Sub

        Public Sub AddEventHandlers() Implements Framework.HeatExchange.PinchII.NetworkForm.INetworkView.AddEventHandlers
            RemoveEventHandlers()
        End Sub

#End Region

#Region "Methods"

        Private Sub Close()
            Dim win As Window
            win = TryCast(Parent, Window)
            If win Is Nothing Then Return
            win.Close()
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If _DisposedValue Then Return
            If disposing Then
                Me.RemoveEventHandlers()
                ' TryCast yields Nothing when the resource is missing or not disposable, and in
                ' that case nothing is disposed.
                Dim disposableConverter As System.IDisposable = TryCast(Me.TryFindResource("EnergyCostMultiConverter"), System.IDisposable)
                If Not disposableConverter Is Nothing Then disposableConverter.Dispose()
            End If

            _DisposedValue = True
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Public Sub RemoveEventHandlers() Implements Framework.HeatExchange.PinchII.NetworkForm.INetworkView.RemoveEventHandlers

        End Sub

        ''' <summary>
        ''' Returns the same reference that was passed in; its properties hold the edits only if OK
        ''' was used.
        ''' </summary>
        Public Shared Function ShowDialog(utilityStream As UtilityStream, network As ANetwork, unitManager As PinchIIUnitManager) As UtilityStream
            Dim navigationWindow As New System.Windows.Navigation.NavigationWindow()
            Dim editor As New UtilityStreamEditor(utilityStream, network, unitManager)

            navigationWindow.Content = editor
            navigationWindow.Title = LanguageResources.ResourcesUtil.GetString(STR_UTILITY_STREAM_EDITOR, LanguageResources.LanguageSelection.Default)
            navigationWindow.ShowsNavigationUI = False
            navigationWindow.Width = 360
            navigationWindow.Height = 300
            navigationWindow.MinWidth = navigationWindow.Width
            navigationWindow.MinHeight = navigationWindow.Height
            navigationWindow.ShowDialog()

            editor.Dispose()
            editor = Nothing
            Return utilityStream
        End Function

        Private Sub HandleDefaultUtilityTableClosing(sender As Object, e As EventArgs)
            defaultUtilityPopup.IsOpen = False
        End Sub

#End Region

#Region "Handlers"

        Private Sub HandleOkCommandExecuted(sender As Object, e As System.Windows.Input.ExecutedRoutedEventArgs)
            ' Copies from the clone onto the original, so the caller's object receives the edits.
            _UtilityStreamOriginal.CopyObjectProperties(UtilityStreamCopy)
            Close()
        End Sub

        Private Sub HandleOkCommandCanExecuted(sender As Object, e As System.Windows.Input.CanExecuteRoutedEventArgs)
            ' With no clone, OK stays enabled. Otherwise, non-empty text from the indexer for
            ' Tout, Tin, Htc or CostIndex disables it, checked in that order and stopping at the
            ' first.
            If UtilityStreamCopy Is Nothing Then
                e.CanExecute = True
            ElseIf UtilityStreamCopy.Item(PROPERTY_TOUT) <> String.Empty Then
                e.CanExecute = False
            ElseIf UtilityStreamCopy.Item(PROPERTY_TIN) <> String.Empty Then
                e.CanExecute = False
            ElseIf UtilityStreamCopy.Item(PROPERTY_HTC) <> String.Empty Then
                e.CanExecute = False
            ElseIf UtilityStreamCopy.Item(PROPERTY_COST_INDEX) <> String.Empty Then
                e.CanExecute = False
            Else
                e.CanExecute = True
            End If
        End Sub

        Private Sub HandleCancelCommandExecuted(sender As Object, e As System.Windows.Input.ExecutedRoutedEventArgs)
            ' Copies the original back over the clone, the reverse of OK, so the bound fields show
            ' the unedited values before the window closes.
            UtilityStreamCopy.CopyObjectProperties(_UtilityStreamOriginal)
            Close()
        End Sub

        Private Sub HandleShowDefaultUtilityList(sender As Object, e As RoutedEventArgs)
            Dim button As UIElement
            button = TryCast(sender, UIElement)
            ' Only a UIElement sender can serve as the popup's placement target.
            If button Is Nothing Then Return
            Try
                ' A fresh table is built on the clone each time, so any value it sets still needs
                ' OK to reach the original; the network must be an ADesignNetwork for its
                ' optimization mode to be read.
                Dim utilityTable As New DefaultUtilityTable(UtilityStreamCopy, UnitManager, CType(_Network, ADesignNetwork).OptimizationMode)
                defaultUtilityHoster.Children.Add(utilityTable)
                ' Lets the table close the popup itself through HandleDefaultUtilityTableClosing.
                AddHandler utilityTable.Closing, AddressOf HandleDefaultUtilityTableClosing
            Catch exception As Exception
                Throw
            End Try
            defaultUtilityPopup.PlacementTarget = button
            defaultUtilityPopup.Placement = System.Windows.Controls.Primitives.PlacementMode.Bottom
            defaultUtilityPopup.IsOpen = True
        End Sub

        Private Sub HandleUtilityPopupClose(sender As Object, e As EventArgs)
            ' Unhooks and disposes each hosted table, then empties the host, so the next opening
            ' starts with one new table and no stale handlers.
            For Each element As Object In defaultUtilityHoster.Children
                Dim defaultUtilityTable As DefaultUtilityTable = TryCast(element, DefaultUtilityTable)
                If Not defaultUtilityTable Is Nothing Then
                    RemoveHandler defaultUtilityTable.Closing, AddressOf HandleDefaultUtilityTableClosing
                    defaultUtilityTable.Dispose()
                End If
            Next
            defaultUtilityHoster.Children.Clear()
        End Sub

        Private Sub HandleUtilityPopupCloseButtonClick(sender As Object, e As RoutedEventArgs)
            defaultUtilityPopup.IsOpen = False
        End Sub

#End Region

    End Class

End Namespace
