' Code-behind for a WPF view that keeps a network model in a dependency property and records that
' model's hash code in a second one. The constructor builds the XAML content and then hands the
' network to UpdateNetwork. UpdateNetwork detaches event handlers, stores the new network and
' attaches handlers again. Dispose detaches handlers through the same RemoveEventHandlers call,
' and only the first time it runs.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm

''' <summary>
''' Interaction logic for NetworkComments.xaml
''' </summary>
Partial Public Class NetworkComments
    Implements IDisposable
    Implements INetworkView

#Region "Properties"

    ''' <summary>
    ''' Backing store for the private Network wrapper, registered under the name "Network" with
    ''' NetworkComments as owner.
    ''' </summary>
    Private Shared ReadOnly NetworkProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("Network", GetType(GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork), GetType(NetworkComments))

    ''' <summary>
    ''' Holds the hash code of the last non-null network given to UpdateNetwork.
    ''' </summary>
    Private Shared ReadOnly NetworkHashCodeProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("NetworkHashCode", GetType(Integer), GetType(NetworkComments))

#End Region 'Properties

#Region "CLR Properties"

    Private Property Network() As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork
        Get
            Return CType(GetValue(NetworkProperty), GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork)
        End Get
        Set(value As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork)
            SetValue(NetworkProperty, value)
        End Set
    End Property

    Private Property NetworkHashCode() As Integer
        Get
            ' Reads 0 until UpdateNetwork stores a hash, because an unset Integer dependency
            ' property returns its type default.
            Return CInt(GetValue(NetworkHashCodeProperty))
        End Get
        Set(value As Integer)
            SetValue(NetworkHashCodeProperty, value)
        End Set
    End Property

#End Region 'CLR Properties

#Region " IDisposable Support "
    ''' <summary>
    ''' Set after the first Dispose, so later calls skip the handler removal.
    ''' </summary>
    Private _DisposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me._DisposedValue Then
            If disposing Then
                ' Runs only for an explicit Dispose call, never for a finalizer pass.
                RemoveEventHandlers()
            End If
        End If
        Me._DisposedValue = True
    End Sub
#End Region

    Public Sub AddEventHandlers() Implements INetworkView.AddEventHandlers

    End Sub
    Public Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers

    End Sub

    Public Sub New(network As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork)
        InitializeComponent()
        UpdateNetwork(network)
    End Sub

    ''' <summary>
    ''' If newNetwork is Nothing, handlers are still removed, but Network and NetworkHashCode keep
    ''' their previous values.
    ''' </summary>
    Private Sub UpdateNetwork(newNetwork As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork)
        If newNetwork IsNot Nothing Then
            Me.NetworkHashCode = newNetwork.GetHashCode()
        End If
        RemoveEventHandlers()
        If newNetwork IsNot Nothing Then
            Me.Network = newNetwork
            AddEventHandlers()
        End If
    End Sub
End Class
