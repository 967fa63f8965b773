' Adds to IEconomizer an approach temperature, an exchanger temperature difference, a loop flag
' and a reset for that difference.
Imports GalviNor.Units

Namespace Boiler_Room.Economizer_System
<CLSCompliant(True)>
Public Interface IDirectEconomizer
    Inherits IEconomizer

    Property ApproachTemperature() As Temperature
    Property DeltaExchanger() As DeltaTemperature
    Property HasLoop() As Boolean
    Sub ResetExchangerDeltaTemperature()

End Interface
End Namespace
