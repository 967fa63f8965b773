' Abstract base for network tools that check a network and keep the results in an error log and a
' message log. On construction it creates or clones both logs, then subscribes to the network's
' PropertyChanged event, whose handling derived classes supply. Any change to the network's item
' collection reruns the derived ValidateNetwork. Balanced reports success only when the error log
' is empty and no network update is flagged. Equality and hashing combine both logs with the base
' tool's own comparison.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util


Namespace HeatExchange.PinchII.Model

    Public MustInherit Class ValidationTool
        Inherits NetworkTool

#Region " Members "

        Private _ErrorLog As Util.Collections.CustomObservableCollection(Of ValidationItem)
        Private _MessageLog As Util.Collections.CustomObservableCollection(Of ValidationItem)

        Private Const STR_NOT_FULLY_SATISFIED As Int32 = 14164

        Private Const STR_INLET_MUST_BE_LOWER_THAN_OUTLET As Int32 = 14090
        Private Const STR_OUTLET_MUST_BE_LOWER_THAN_INLET As Int32 = 14108

        Private Const PROPERTY_DTMIN_TYPE As String = "DTMinType"
        Private Const PROPERTY_GLOBAL_DT As String = "GlobalDT"

        Protected Const PROPERTY_ERROR_LOG As String = "ErrorLog"
        Protected Const PROPERTY_MESSAGE_LOG As String = "MessageLog"

#End Region

#Region " Constructors "

        ''' <summary>
        ''' The logs are created before AddEventHandlers runs, so they already exist when the first
        ''' network event reaches a handler.
        ''' </summary>
        Public Sub New(ByVal network As ANetwork)
            MyBase.New(network)
            _ErrorLog = New Util.Collections.CustomObservableCollection(Of ValidationItem)()
            _MessageLog = New Util.Collections.CustomObservableCollection(Of ValidationItem)()
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Copy constructor: each log is copied through Clone rather than shared by reference, and
        ''' then handlers are attached for the new instance.
        ''' </summary>
        Protected Sub New(ByVal validationTool As ValidationTool)
            MyBase.New(validationTool)
            _ErrorLog = CType(validationTool.ErrorLog.Clone, Util.Collections.CustomObservableCollection(Of ValidationItem))
            _MessageLog = CType(validationTool.MessageLog.Clone, Util.Collections.CustomObservableCollection(Of ValidationItem))
            AddEventHandlers()
        End Sub

#End Region

#Region " Properties  "

        Public ReadOnly Property ErrorLog As Util.Collections.CustomObservableCollection(Of ValidationItem)
            Get
                Return _ErrorLog
            End Get
        End Property

        Public ReadOnly Property MessageLog As Util.Collections.CustomObservableCollection(Of ValidationItem)
            Get
                Return _MessageLog
            End Get
        End Property

        ''' <summary>
        ''' Set only by callers; nothing in this class changes it. While it is True, Balanced
        ''' returns False even when the error log is empty.
        ''' </summary>
        Public Property NetworkIsUpdating As Boolean = False

#End Region

#Region " Methods "

        ''' <summary>
        ''' Removing the handler first keeps it from being attached twice if this runs more than
        ''' once. In VB, RemoveHandler on a handler that is not attached does nothing.
        ''' </summary>
        Protected Overrides Sub AddEventHandlers()
            RemoveEventHandlers()
            AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
        End Sub

        Public MustOverride Sub ValidateNetwork()

        Protected MustOverride Overloads Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

        ''' <summary>
        ''' Only the error log counts here; entries in MessageLog never affect the result. For
        ''' example, an empty error log with NetworkIsUpdating True gives False.
        ''' </summary>
        Public Function Balanced() As Boolean
            If _ErrorLog.Count > 0 Then
                Return False
            ElseIf NetworkIsUpdating Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' A non-ValidationTool argument gives False. Otherwise both logs must compare equal
        ''' through the collection's Equals before the result is left to NetworkTool's comparison.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim otherValidationTool As ValidationTool = TryCast(other, ValidationTool)
            If otherValidationTool Is Nothing Then
                Return False
            ElseIf Not _ErrorLog.Equals(otherValidationTool.ErrorLog) Then
                Return False
            ElseIf Not _MessageLog.Equals(otherValidationTool.MessageLog) Then
                Return False
            Else
                Return MyBase.Equals(other)
            End If
        End Function

        ''' <summary>
        ''' XORs the base hash with the hash of each log, combining the same three parts that Equals
        ''' checks.
        ''' </summary>
        Public Overrides Function GetHashCode() As Int32
            Dim result As Int32 = MyBase.GetHashCode()
            result = result Xor ErrorLog.GetHashCode()
            result = result Xor MessageLog.GetHashCode
            Return result
        End Function

        Protected Overrides Sub RemoveEventHandlers()
            RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
        End Sub


#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ''' <summary>
        ''' The logs are disposed only when disposing is True, but they are set to Nothing on both
        ''' paths. Because disposedValue is set after the block, repeated calls skip all of this
        ''' work.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If Not disposedValue Then
                MyBase.Dispose(disposing)
                If disposing Then
                    If _MessageLog IsNot Nothing Then
                        _MessageLog.Dispose()
                    End If
                    If _ErrorLog IsNot Nothing Then
                        _ErrorLog.Dispose()
                    End If
                End If
                _MessageLog = Nothing
                _ErrorLog = Nothing
            End If
            Me.disposedValue = True
        End Sub
#End Region

        ''' <summary>
        ''' Any add, remove or change in the network's item collection triggers a full revalidation
        ''' by the derived class.
        ''' </summary>
        Public Overrides Sub OnNetworkItemsCollectionChanged(sender As Object, e As CustomNotifyCollectionChangedEventArgs)
            ValidateNetwork()
        End Sub

#End Region

    End Class

End Namespace
