Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class DTMinSelector : Implements INetworkView

#Region "Member variables"

    Private _DisposedValue As Boolean ' To detect redundant calls of IDisposable

#End Region 'Member variables

#Region "Properties"

#Region "DependencyProperty declarations"
    ''' <summary>
    ''' These are registered as dependency properties so XAML can bind to them. All are private to
    ''' this control.
    ''' </summary>
    Private Shared ReadOnly NetworkProperty As DependencyProperty =
                            DependencyProperty.Register("Network", GetType(ANetwork), GetType(DTMinSelector))
    ''' <summary>
    ''' The type is Integer, so the value reads as 0 until it is set.
    ''' </summary>
    Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty =
                            DependencyProperty.Register("NetworkHashCode", GetType(Integer), GetType(DTMinSelector))
    Private Shared ReadOnly UnitManagerProperty As DependencyProperty =
                            DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(DTMinSelector))
#End Region 'DependencyProperty declarations

    ''' <summary>
    ''' Gets or sets the network.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Network() As ANetwork
        Get
            Return DirectCast(GetValue(NetworkProperty), ANetwork)
        End Get
        Set(ByVal value As ANetwork)
            SetValue(NetworkProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the network hash code.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property NetworkHashCode() As Integer
        Get
            Return CInt(GetValue(NetworkHashCodeProperty))
        End Get
        Set(ByVal value As Integer)
            SetValue(NetworkHashCodeProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the unit manager.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property UnitManager() As PinchIIUnitManager
        Get
            Return DirectCast(GetValue(UnitManagerProperty), PinchIIUnitManager)
        End Get
        Set(ByVal value As PinchIIUnitManager)
            SetValue(UnitManagerProperty, value)
        End Set
    End Property
#End Region 'Properties

#Region "Constructors"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cboDTMinType.ItemsSource = DTMinTypeUtil.GetDTMinTypes()
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Adds event handlers for this class
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        RemoveEventHandlers()
    End Sub 'AddEventHandlers

    ''' <summary>
    ''' Disposes this instance.
    ''' </summary>
    ''' <param name="disposing">The disposing.</param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is released here. The flag only records that Dispose ran, whether or not
        ' disposing is True.
        If Not Me._DisposedValue Then
            If disposing Then

            End If
        End If
        Me._DisposedValue = True
    End Sub


    ''' <summary>
    ''' Disposes this instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Removes the event handlers for this instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
    End Sub

#End Region 'Methods

End Class
End Namespace
