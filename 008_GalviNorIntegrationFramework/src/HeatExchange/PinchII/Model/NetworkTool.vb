' Abstract base for equipment that listens to an ANetwork. Subclasses supply AddEventHandlers and
' RemoveEventHandlers, which the Network setter calls around each reassignment and which Dispose
' calls before dropping the network. An Active flag, switched by Restart and Suspend, is left out
' of XML serialization. IDataErrorInfo reports no errors at this level.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Common.Model

Namespace HeatExchange.PinchII.Model
    Public MustInherit Class NetworkTool
        Inherits BaseEquipment
        Implements IDataErrorInfo

#Region "Fields"

        Private _Active As Boolean = True
        Private _Network As ANetwork

#End Region ' Fields
#Region "Properties"
        <XmlIgnore>
        Protected Property Active() As Boolean
            Get
                Return _Active
            End Get
            Set(ByVal value As Boolean)
                _Active = value
            End Set
        End Property
        ' IDataErrorInfo Implementation
        Private ReadOnly Property [Error]() As String Implements IDataErrorInfo.[Error]

            Get
                ' Nothing means no object-level error.
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' An empty string marks every property as valid unless a subclass overrides this.
        ''' </summary>
        Default Overridable ReadOnly Property Item(ByVal columnName As String) As String Implements IDataErrorInfo.Item
            Get
                Return ""
            End Get
        End Property


        <XmlIgnore>
        Public Property Network() As ANetwork
            Get
                Return _Network
            End Get
            Set(ByVal val As ANetwork)
                ' Handlers are detached from the old network before the swap and attached to the
                ' new one after it. This can run while _Network is still Nothing, for example
                ' after the parameterless constructor.
                RemoveEventHandlers()
                _Network = val
                AddEventHandlers()
            End Set
        End Property

#End Region ' Properties
#Region "Constructors"

        Protected Sub New()

        End Sub

        ''' <summary>
        ''' This assigns the field directly, so no handlers are attached until the Network property
        ''' is set.
        ''' </summary>
        Public Sub New(ByVal network As ANetwork)
            _Network = network
        End Sub

        Protected Sub New(ByVal networkTool As NetworkTool)
            ' The new tool shares the same network reference as the source tool.
            MyClass.New(networkTool.Network)
        End Sub

        Public Sub Restart()
            _Active = True
        End Sub

        Public Sub Suspend()
            _Active = False
        End Sub

#End Region ' Constructors
#Region "Methods"

        Protected MustOverride Sub AddEventHandlers()

        Protected MustOverride Sub RemoveEventHandlers()

        Public MustOverride Sub OnNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
#End Region ' Methods

#Region "IDisposable Members"

        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The flag makes repeated Dispose calls do nothing. When disposing is False, the base
            ' Dispose is not called.
            If Not Me.disposedValue Then
                If disposing Then
                    MyBase.Dispose(disposing)
                    ' dispose managed state (managed objects).
                    RemoveEventHandlers()
                    _Network = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub

#End Region

    End Class

End Namespace
