' A user control for choosing which units of a design network carry fixed temperatures. It shows
' every unit in the network and a second list of those units that have at least one fixed inlet or
' outlet temperature. The constructor fills both collections from the network. The add handler
' moves the unit selected in the combo box into the second list, and the remove handler clears
' that unit's four fix flags and drops it from the list. Dispose releases both collections.
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports System.Collections.ObjectModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
''' <summary>
''' Interaction logic for FixTemperaturesEditor.xaml
''' </summary>
Public Class FixTemperaturesEditor
    Inherits UserControl
    Implements INetworkView
    Implements IDisposable

#Region "Private Members"
    ''' <summary>
    ''' Set at the end of the first Dispose call, so any later call skips the cleanup.
    ''' </summary>
    Private _DisposedValue As Boolean

#End Region 'Private Members

#Region "Constructors"

    Public Sub New(network As ADesignNetwork)
        InitializeComponent()
        ' Pointing DataContext at the control itself lets the XAML bindings resolve Units and
        ' UnitsWithFixTemperature against this control's dependency properties.
        Me.DataContext = Me

        ' ObservableCollection raises change notifications, so list controls bound to these
        ' collections refresh when the click handlers add or remove units.
        Me.Units = New ObservableCollection(Of IUnit)()
        Me.UnitsWithFixTemperature = New ObservableCollection(Of IUnit)()

        ' TryCast gives Nothing for network items that are not units, so only IUnit items reach
        ' either collection.
        For Each networkItem As INetworkItem In network.NetworkItems.Values
            Dim unit As IUnit = TryCast(networkItem, IUnit)
            If unit Is Nothing Then Continue For
            Me.Units.Add(unit)
            ' A unit with any one of the four flags set is listed. For example, a unit with only
            ' FixHotTout set is included. Or evaluates all four flags without short-circuiting.
            If unit.FixColdTin Or unit.FixColdTout Or unit.FixHotTin Or unit.FixHotTout
                Me.UnitsWithFixTemperature.Add(unit)
            End If
        Next


    End Sub

#End Region 'Constructors

#Region "Public Methods"

    Private Sub AddEventHandlers() Implements GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.INetworkView.AddEventHandlers
        Me.RemoveEventHandlers()

    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me._DisposedValue Then
            If disposing Then
                Me.RemoveEventHandlers()
                Me.Units = Nothing
                Me.UnitsWithFixTemperature = Nothing
            End If
        End If
        ' Set even when disposing is False, so a later Dispose(True) will not run the cleanup.
        Me._DisposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub RemoveEventHandlers() Implements GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.INetworkView.RemoveEventHandlers

    End Sub

#End Region 'Public Methods

#Region "Properties"
#Region "Dependency Properties"
    ''' <summary>
    ''' The registered names match the wrapper properties below, whose getters and setters only call
    ''' GetValue and SetValue.
    ''' </summary>
    Private Shared ReadOnly UnitsProperty As DependencyProperty = _
                DependencyProperty.Register("Units", GetType(ObservableCollection(Of IUnit)), GetType(FixTemperaturesEditor))
    Private Shared ReadOnly UnitsWithFixTemperatureProperty As DependencyProperty = _
                DependencyProperty.Register("UnitsWithFixTemperature", GetType(ObservableCollection(Of IUnit)), GetType(FixTemperaturesEditor))

    Private Property Units As ObservableCollection(Of IUnit)
        Get
            Return CType(GetValue(UnitsProperty), ObservableCollection(Of IUnit))
        End Get
        Set(value As ObservableCollection(Of IUnit))
            SetValue(UnitsProperty, value)
        End Set
    End Property
    Private Property UnitsWithFixTemperature As ObservableCollection(Of IUnit)
        Get
            Return CType(GetValue(UnitsWithFixTemperatureProperty), ObservableCollection(Of IUnit))
        End Get
        Set(value As ObservableCollection(Of IUnit))
            SetValue(UnitsWithFixTemperatureProperty, value)
        End Set
    End Property
#End Region 'Dependency Properties

#End Region 'Properties

    ''' <summary>
    ''' Handles the addition of an unit that were fixed caracteristic to fix temperature
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub HandleAddClick(sender As Object, e As System.Windows.RoutedEventArgs)
        ' With nothing selected in the combo box, the click does nothing.
        If Me.cboUnits.SelectedItem Is Nothing Then Exit Sub
        ' This check keeps each unit in the fixed-temperature list at most once.
        If Me.UnitsWithFixTemperature.Contains(CType(Me.cboUnits.SelectedItem, IUnit)) Then
            Exit Sub
        End If
        ' Only the list changes here; the unit's fix flags are left as they are.
        Me.UnitsWithFixTemperature.Add(CType(Me.cboUnits.SelectedItem, IUnit))

    End Sub
    ''' <summary>
    ''' Handles the removal of an unit that were fixed caracteristic to fix temperature
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub HandleRemoveClick(sender As Object, e As System.Windows.RoutedEventArgs)

        ' TryCast yields Nothing when no list item is selected, and the handler then exits.
        Dim unit As IUnit = TryCast(Me.lstUnitsWithFixT.SelectedItem, IUnit)
        If unit Is Nothing Then Exit Sub
        ' Clearing all four flags means the constructor's filter would no longer pick this unit
        ' for the fixed-temperature list.
        unit.FixColdTin = False
        unit.FixColdTout = False
        unit.FixHotTin = False
        unit.FixHotTout = False
        Me.UnitsWithFixTemperature.Remove(CType(Me.lstUnitsWithFixT.SelectedItem, IUnit))

    End Sub
End Class
End Namespace
