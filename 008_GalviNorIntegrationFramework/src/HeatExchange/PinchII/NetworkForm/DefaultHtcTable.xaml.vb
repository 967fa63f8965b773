' A user control that shows the default heat-transfer coefficients from DefaultHtcList and writes
' the chosen one into the PinchStream passed to the constructor. Selecting a row stores a clone of
' that entry's Value2 as the stream's Htc straight away, so the stream already holds the new value
' when the user finishes. A double-click or the Enter key then raises Closing, and the host
' decides how to close the control.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Interaktionslogik für DefaultHtcTable.xaml
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class DefaultHtcTable
        Inherits System.Windows.Controls.UserControl
        Implements IDisposable

#Region "Attributes  & events"

        ''' <summary>
        ''' Carries no data about the selection, because the stream has already been updated by the
        ''' time this is raised.
        ''' </summary>
        Public Event Closing(ByVal sender As Object, ByVal e As System.EventArgs)
        ''' <summary>
        ''' To detect redundant calls
        ''' </summary>
        ''' <remarks></remarks>
        Private _DisposedValue As Boolean

#End Region

#Region "Dependancy properties definitions"

        ''' <summary>
        ''' UnitManager is a dependency property, so XAML bindings can reach it through DataContext
        ''' even though its CLR wrapper is private.
        ''' </summary>
        Private Shared ReadOnly UnitManagerProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(DefaultHtcTable))

#End Region

#Region "Dependancy properties"

#Region "CLR wrappers for the Dependency properties "

        Private Property UnitManager As PinchIIUnitManager
            Get
                Return CType(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(ByVal Value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, Value)
            End Set
        End Property

#End Region

#End Region

#Region "Call stream HTC table"

        ''' <summary>
        ''' The stream is held by reference and edited in place, so the caller sees each Htc change
        ''' without reading anything back from this control.
        ''' </summary>
        Private _Stream As PinchStream
#End Region

#Region "Init/Dispose"

        Public Sub New(ByVal stream As PinchStream, ByVal unitManager As PinchIIUnitManager)
            InitializeComponent()
            _Stream = stream
            Me.UnitManager = unitManager
            ' With DataContext set to the control itself, bindings resolve against its own
            ' properties, such as UnitManager.
            Me.DataContext = Me
            ' The list comes from DefaultHtcList.GetList on every construction and is never
            ' filtered by the stream's kind.
            lvHtcList.ItemsSource = DefaultHtcList.GetList
            AddEventHandlers()
        End Sub

        ''' <summary>
        '''   Do all the clean up here for garbage collection efficiency
        '''   (eg Event handler remove, Disposable objects Dispose() )
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            ' The flag makes a second Dispose call do nothing, and it is set even when disposing
            ' is False.
            If Not _DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                End If
            End If
            Me._DisposedValue = True
        End Sub

        ''' <summary>
        '''   This code added by Visual Basic to correctly implement the disposable
        '''   pattern.
        ''' </summary>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put clean up code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#Region "Event handlers"

        Private Sub AddEventHandlers()

            RemoveEventHandlers()
        End Sub

        Private Sub RemoveEventHandlers()
        End Sub

        Private Sub HandleChangeOfCell(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
            ' SelectedItem is Nothing when the selection is cleared, and returning here avoids a
            ' null cast.
            If lvHtcList.SelectedItem Is Nothing Then Return
            ' The stream gets the result of Clone rather than the list entry's own object.
            _Stream.Htc = CType(CType(lvHtcList.SelectedItem, DefaultHtc).Value2.Clone, HeatTransferCoefficient)
        End Sub

        Private Sub HandleDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
            RaiseEvent Closing(Me, EventArgs.Empty)
        End Sub

        Private Sub HandleEnterKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
            ' Keys other than Enter are ignored, so typing in the list never closes it.
            If e.Key = Windows.Input.Key.Enter Then
                RaiseEvent Closing(Me, EventArgs.Empty)
            End If
        End Sub

#End Region

#End Region

End Class
End Namespace
