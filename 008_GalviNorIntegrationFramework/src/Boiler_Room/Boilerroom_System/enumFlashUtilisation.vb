' Values 0 and 1, then OtherHeatRecovery pinned to 4 and NotFlashed 5; 2 and 3 are unnamed.
Namespace Boiler_Room.Boilerroom_System
<CLSCompliant(True)>
Public Enum enumFlashUtilisation
    FlashNotRecovered
    SentToDeaerator
    OtherHeatRecovery = 4
    NotFlashed
End Enum
End Namespace
