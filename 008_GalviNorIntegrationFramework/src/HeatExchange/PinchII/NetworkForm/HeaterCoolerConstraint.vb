' Holds the heater or cooler constraint for one stream: the stream's id and name, whether
' installation is allowed, the chosen utility stream and the list of candidate utility streams.
' Each setter raises PropertyChanged. The object also listens to its own event to keep two
' properties consistent. Assigning a utility stream switches AllowInstallation on, assigning
' Nothing switches it off, and switching AllowInstallation off clears the utility stream.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class HeaterCoolerConstraint
    Implements INotifyPropertyChanged

#Region "Private Members"
    ''' <summary>
    ''' These names are what HandlePropertyChanged compares against, so they must match the names
    ''' the two setters raise.
    ''' </summary>
    Private Const PROPERTY_UTILITY_STREAM As String = "UtilityStream"
    Private Const PROPERTY_ALLOW_INSTALLATION As String = "AllowInstallation"
    Private _AllowInstallation As Boolean
    Private _CanAddConstraint As Boolean
    Private _StreamId As Guid
    Private _StreamName As String
    Private _UtilityStream As UtilityStream
    ''' <summary>
    ''' Created once and exposed through a read-only property, so callers fill this same list
    ''' instance.
    ''' </summary>
    Private _UtilityStreams As New List(Of UtilityStream)
    ''' <summary>
    ''' Reentrancy guard. It is True while HandlePropertyChanged is running, so the notifications
    ''' raised by its own setters are ignored.
    ''' </summary>
    Private _HandlePropertyChanged As Boolean = False
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region 'Private Members

#Region "Constructors"

    Public Sub New()

        ' The handler is attached in the constructor, before any outside subscriber can be, so it
        ' runs first on every notification.
        AddEventHandlers()

    End Sub 'New
#End Region 'Constructors

#Region "Public Methods"

    Private Sub AddEventHandlers()
        AddHandler Me.PropertyChanged, AddressOf Me.HandlePropertyChanged
    End Sub


    Private Sub RemoveEventHandlers()
        RemoveHandler Me.PropertyChanged, AddressOf Me.HandlePropertyChanged
    End Sub

#End Region 'Public Methods

#Region "Properties"

    Public Property AllowInstallation() As Boolean
        Get
            Return _AllowInstallation
        End Get
        Set(ByVal value As Boolean)
            _AllowInstallation = value
            ' Raised on every assignment, even when the value is unchanged, so the consistency
            ' handler runs each time.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_ALLOW_INSTALLATION))
        End Set
    End Property
    Public Property CanAddConstraint() As Boolean
        Get
            Return _CanAddConstraint
        End Get
        Set(ByVal value As Boolean)
            _CanAddConstraint = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CanAddConstraint"))
        End Set
    End Property

    Public Property StreamId() As Guid
        Get
            Return _StreamId
        End Get
        Set(ByVal value As Guid)
            _StreamId = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("StreamId"))
        End Set
    End Property

    Public Property StreamName() As String
        Get
            Return _StreamName
        End Get
        Set(ByVal value As String)
            _StreamName = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("StreamName"))
        End Set
    End Property

    Public Property UtilityStream() As UtilityStream
        Get
            Return _UtilityStream
        End Get
        Set(ByVal value As UtilityStream)
            _UtilityStream = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_UTILITY_STREAM))
        End Set
    End Property

    Public ReadOnly Property UtilityStreams() As List(Of UtilityStream)
        Get
            Return _UtilityStreams
        End Get
    End Property
    Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Trace: setting UtilityStream to Nothing raises the event. The handler sets the guard and
        ' assigns AllowInstallation = False, which raises again. That nested call returns here at
        ' once, and the outer call then clears the guard.
        If _HandlePropertyChanged Then
            Return
        Else
            _HandlePropertyChanged = True
        End If
        If e.PropertyName = PROPERTY_UTILITY_STREAM Then
            If Me.UtilityStream Is Nothing Then
                Me.AllowInstallation = False
            Else
                Me.AllowInstallation = True
            End If
        ElseIf e.PropertyName = PROPERTY_ALLOW_INSTALLATION Then
            ' Only switching installation off touches the stream. Switching it on leaves
            ' UtilityStream unchanged, possibly Nothing.
            If Not Me.AllowInstallation Then
                Me.UtilityStream = Nothing
            End If
        End If
        ' Cleared so the next outside assignment is handled again.
        _HandlePropertyChanged = False
    End Sub

#End Region 'Properties
End Class
End Namespace
