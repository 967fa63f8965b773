Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
''' <summary>
''' Interaction logic for CommentsEditor.xaml
''' </summary>
''' <remarks></remarks>
Partial Public Class CommentsEditor : Inherits UserControl
    Implements IDisposable

#Region "Member variables"

    ''' <summary>
    ''' Edits go to a cloned network, and changes are pushed back through the controller. This keeps
    ''' the model's own instance untouched until UpdateEquipment is called.
    ''' </summary>
    Private _Controller As PinchIIController
    Private _DisposedValue As Boolean ' To detect redundant calls of IDisposable
    Private _Model As PinchIIModel
#End Region 'Member variables

#Region "Properties"

    ''' <summary>DependencyProperty for the Network property</summary>
    ''' <remarks></remarks>
    Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register("Network",
                                                                                               GetType(ANetwork), GetType(CommentsEditor))

    ''' <summary>Gets or sets the network being displayed.</summary>
    ''' <value>The network.</value>
    ''' <remarks></remarks>
    Private Property Network() As ANetwork
        Get
            Return DirectCast(GetValue(NetworkProperty), ANetwork)
        End Get
        Set(value As ANetwork)
            SetValue(NetworkProperty, value)
        End Set
    End Property

#End Region 'Properties

#Region "Constructors"

    ''' <summary>
    ''' Initializes a new instance of the CommentsEditor class.
    ''' </summary>
    ''' <param name="controller">The controller.</param>
    ''' <param name="network">The network.</param>
    ''' <remarks></remarks>
    Public Sub New(controller As PinchIIController, network As ANetwork)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Controller = controller
        ' The controller must not be null, since its model is read at once.
        _Model = controller.Model

        UpdateNetwork(network)

        ' Bindings in the XAML resolve against this control, through the private Network property.
        DataContext = Me
        AddEventHandlers()
    End Sub


#End Region 'Constructors

#Region "Methods"

    ''' <summary>
    ''' Disposes this instance.
    ''' </summary>
    ''' <param name="disposing">The disposing.</param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _DisposedValue Then
            If disposing Then
                RemoveEventHandlers()
            End If
        End If
        _DisposedValue = True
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
    ''' Updates the network.
    ''' </summary>
    ''' <param name="newNetwork">The new network.</param>
    ''' <remarks></remarks>
    Private Sub UpdateNetwork(newNetwork As ANetwork)
        ' Handlers on the previous clone are removed first, so a replaced network raises no
        ' further updates. A null network leaves the old clone shown with no handlers attached.
        RemoveEventHandlers()
        If newNetwork IsNot Nothing Then
            ' A copy is stored, so later changes to the model's network do not alter the editor
            ' until the model raises a change.
            Network = DirectCast(newNetwork.Clone, ANetwork)
            AddEventHandlers()
        End If
    End Sub

    Private Sub AddEventHandlers()
        ' Removing first keeps repeated calls from subscribing twice.
        RemoveEventHandlers()
        AddHandler DirectCast(_Model, IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
        If Network IsNot Nothing Then AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
    End Sub

    Private Sub RemoveEventHandlers()
        If _Model IsNot Nothing Then RemoveHandler DirectCast(_Model, IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
        If Network IsNot Nothing Then RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
    End Sub

    Private Sub HandleModelChanged(sender As Object, e As EquipmentChangedEventArgs)
        If Network Is Nothing Then Return
        ' Any model change reloads the network by name and clones it again, discarding the local
        ' copy.
        UpdateNetwork(DirectCast(_Model.GetEquipment(Network.Name), ANetwork))
    End Sub

    Private Sub HandleNetworkPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' The whole cloned network is sent back on every property change, with False as the second
        ' argument.
        _Controller.UpdateEquipment(Network, False)
    End Sub

#End Region 'Methods

End Class

End Namespace
