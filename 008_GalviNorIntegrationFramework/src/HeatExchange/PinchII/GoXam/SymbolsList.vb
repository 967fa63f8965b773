Namespace HeatExchange.PinchII.GoXam

    ''' <summary>
    ''' The symbols of the diagram item being edited, by name (unitType ...), that the editors bind
    ''' to.
    ''' </summary>
    Public NotInheritable Class SymbolsList

        Public Shared ReadOnly Property CurrentItem As New Dictionary(Of String, Object)

    End Class

End Namespace
