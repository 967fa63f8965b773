' Vent-flow estimation methods numbered 0 to 5, None being 0.
Namespace Boiler_Room.Deaerator_System
<CLSCompliant(True)>
Public Enum VentFlowEstimation
    None = 0
    Open
    Orifice
    HalfKilo
    TwoKilo
    SpecificValue
End Enum
End Namespace
