' A disposable stream table that exposes its design network and unit manager and lists its stream
' groups.
Imports System
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Interface IStreamsTable
        Inherits IDisposable

        ReadOnly Property Network As ADesignNetwork

        ReadOnly Property UnitManager As PinchIIUnitManager

        Function GetStreams() As IEnumerable(Of StreamGroup)
    End Interface
End Namespace
