' Ticks provider for doubles that hands GetTicks, DecreaseTickCount, IncreaseTickCount and the
' major provider to a wrapped NumericTicksProvider. It differs from the wrapped source only by
' reporting no minor provider. It re-raises the source's Changed event as its own.
Imports Microsoft.Research.DynamicDataDisplay.Charts

Namespace HeatExchange.PinchII.NetworkForm.UI
    Public NotInheritable Class FakeNumericTicksProvider
        Implements ITicksProvider(Of Double)

        ''' <summary>
        ''' Created in the constructor and used for the object's whole lifetime.
        ''' </summary>
        Dim _source As NumericTicksProvider

        Public Sub New()
            _source = New NumericTicksProvider()
            ' Subscribing here keeps this provider's Changed event in step with the wrapped source
            ' from construction onward.
            AddHandler _source.Changed, AddressOf Handle_SourceChangeEvent
        End Sub

        Public Event Changed As EventHandler Implements ITicksProvider(Of Double).Changed

        Public Function GetTicks(ByVal range As Range(Of Double), ByVal ticksCount As Integer) As ITicksInfo(Of Double) Implements ITicksProvider(Of Double).GetTicks
            Return _source.GetTicks(range, ticksCount)
        End Function

        Public Function DecreaseTickCount(ByVal ticksCount As Integer) As Integer Implements ITicksProvider(Of Double).DecreaseTickCount
            Return _source.DecreaseTickCount(ticksCount)
        End Function

        Public Function IncreaseTickCount(ByVal ticksCount As Integer) As Integer Implements ITicksProvider(Of Double).IncreaseTickCount
            Return _source.IncreaseTickCount(ticksCount)
        End Function

        Public ReadOnly Property MinorProvider As ITicksProvider(Of Double) Implements ITicksProvider(Of Double).MinorProvider
            Get
                ' Nothing is reported even though major ticks come from the wrapped source.
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property MayorProvider As ITicksProvider(Of Double) Implements ITicksProvider(Of Double).MayorProvider
            Get
                Return _source.MayorProvider
            End Get
        End Property

        Private Sub Handle_SourceChangeEvent(sender As Object, e As EventArgs)
            ' Replaces the sender with this provider so listeners see the object they subscribed
            ' to, and passes the event arguments through unchanged.
            RaiseEvent Changed(Me, e)
        End Sub

    End Class
End Namespace
