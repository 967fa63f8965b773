' Economizer purposes numbered 1 and 2, leaving 0 unnamed.
Namespace Boiler_Room.Economizer_System
<CLSCompliant(True)>
Public Enum enumPurposeType
    FeedWaterPreheating = 1
    ProcessStreamPreheating
End Enum
End Namespace
