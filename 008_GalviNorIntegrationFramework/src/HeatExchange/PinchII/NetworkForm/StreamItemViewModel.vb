' Wraps a pinch stream's info and the unit manager for binding, reading Duty and Stream through
' from the wrapped PinchStreamInfo. Disposing the view model also disposes that info and clears
' both references. Any other holder of the same info object then holds a disposed object, and this
' view model's read-through properties fail afterwards.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamItemViewModel
        Inherits GalaSoft.MvvmLight.ViewModelBase
        Implements IDisposable

        Private _PinchStreamInfo As PinchStreamInfo
        Private _UnitManager As PinchIIUnitManager

        Public ReadOnly Property Duty() As HeatLoad
            Get
                Return _PinchStreamInfo.Duty
            End Get
        End Property
        Public ReadOnly Property PinchStreamInfo As PinchStreamInfo
            Get
                Return _PinchStreamInfo
            End Get
        End Property
        Public ReadOnly Property Stream() As PinchStream
            Get
                Return _PinchStreamInfo.Stream
            End Get
        End Property
        Public ReadOnly Property UnitManager() As PinchIIUnitManager
            Get
                Return _UnitManager
            End Get
        End Property

        ''' <summary>
        ''' A null unitManager is rejected. A null pinchStreamInfo is accepted, but Duty and Stream
        ''' then throw, and Dispose(True) throws when it calls the info's Dispose.
        ''' </summary>
        Public Sub New(ByVal unitManager As PinchIIUnitManager, ByVal pinchStreamInfo As PinchStreamInfo)
            If unitManager Is Nothing Then
                Throw New ArgumentNullException("unitManager")
            End If

            _UnitManager = unitManager
            _PinchStreamInfo = pinchStreamInfo
        End Sub

        ''' <summary>
        ''' The wrapped info is disposed only when disposing is True. Both fields are cleared either
        ''' way, and the flag makes any later call a no-op.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not disposedValue Then
                If disposing Then
                    _PinchStreamInfo.Dispose()
                End If

                _PinchStreamInfo = Nothing
                _UnitManager = Nothing
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        Private disposedValue As Boolean ' To detect redundant calls

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
